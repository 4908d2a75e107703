/*
 * These are bit flags combined with OR. tfTop and tfLeft are both 0, so a value with no alignment
 * bits means top-left.
 */
namespace Quadetro
{
    public enum TextOutFlags
    {
        tfTop = 0x0,
        tfLeft = 0x0,
        tfCenter = 0x1,
        tfRight = 0x2,
        tfVertCenter = 0x4,
        tfBottom = 0x8,
        tfWordbreak = 0x10,
        tfSingleLine = 0x20,
        tfNoPrefix = 0x800,
        tfPathEllipsis = 0x4000,
        tfEndEllipsis = 0x8000,
        tfRtlReading = 0x20000,
        tfWordEllipsis = 0x40000
    }
}
