/*
 * The three modes are valued 0, 1 and 2 in declaration order.
 */
namespace Quadetro
{
    public enum MultiSelectModes
    {
        MultiSelectNone,
        MultiSelectSimple,
        MultiSelectExtended
    }
}
