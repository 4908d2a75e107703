/*
 * Members take implicit values in declaration order, from Default = 0 to SizeAll = 15.
 */
namespace Quadetro
{
    public enum MousePointer
    {
        Default,
        Arrow,
        Cross,
        IBeam,
        Icon,
        Size,
        SizeNESW,
        SizeNS,
        SizeNWSE,
        SizeEW,
        UpArrow,
        Hourglass,
        NoDrop,
        ArrowHourglass,
        ArrowQuestion,
        SizeAll
    }
}
