/*
 * This namespace supplies the ComImport, Guid and CoClass attributes used below. MList alone also
 * inherits the event interface, so one MList reference exposes both the control's methods and its
 * events.
 */
using System.Runtime.InteropServices;

namespace Quadetro
{
    /// <summary>
    /// Coclass interfaces: each carries its class's default interface Guid and names the class
    /// that "new" on the interface creates.
    /// </summary>
    [ComImport, Guid("9FE255DE-F32E-11D0-9E15-444553540000"), CoClass(typeof(MListClass))]
    public interface MList : IMListCtl, _EMListCtl_Event
    {
    }

    [ComImport, Guid("962CA685-1863-11D1-8961-0020AFD69FB5"), CoClass(typeof(MPictureClass))]
    public interface MPicture : IMPicture
    {
    }

    [ComImport, Guid("962CA683-1863-11D1-8961-0020AFD69FB5"), CoClass(typeof(IMListPaintClass))]
    public interface IMListPaint : MListPaint
    {
    }

    [ComImport, Guid("24FCC9E3-3F67-11D1-8974-0020AFD69FB5"), CoClass(typeof(IMSortClass))]
    public interface IMSort : MSort
    {
    }

    /// <summary>
    /// This Guid equals the one on IColumnsCollection, while ColumnsCollectionClass carries its own
    /// class ID, so the two must not be swapped.
    /// </summary>
    [ComImport, Guid("23BAA6DF-05A6-11D1-9E15-0020AFD6A9D5"), CoClass(typeof(ColumnsCollectionClass))]
    public interface ColumnsCollection : IColumnsCollection
    {
    }

    [ComImport, Guid("50D513C3-3DEA-11D1-8974-0020AFD69FB5"), CoClass(typeof(IMCaptionPaintClass))]
    public interface IMCaptionPaint : MCaptionPaint
    {
    }
}
