/*
 * Members run from 0 to 4, so ScrollbarsNone is 4, not 0.
 */
namespace Quadetro
{
    public enum ScrollbarEnables
    {
        ScrollbarsAuto,
        ScrollbarsVertical,
        ScrollbarsHorizontal,
        ScrollbarsBoth,
        ScrollbarsNone
    }
}
