/*
 * Values start at 1 (Twip) and end at Centimeter = 7, so 0 is unnamed.
 */
namespace Quadetro
{
    public enum ScaleMode
    {
        Twip = 1,
        Point,
        Pixel,
        Character,
        Inches,
        Millimeter,
        Centimeter
    }
}
