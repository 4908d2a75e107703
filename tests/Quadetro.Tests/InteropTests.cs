/*
 * Tests the type library's helpers on a hosted list. These are the event provider that connects
 * delegates to the control's events, a caption painter that sizes and draws the caption through
 * MPicture, and the Columns collection. Provider state is read from its private connection point
 * field by reflection.
 */
using System.Collections.Generic;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using AxQuadetro;
using Xunit;
using static Quadetro.Tests.Hosting;

namespace Quadetro.Tests
{
	/// <summary>The type library's event provider, caption painter and columns.</summary>
	public class InteropTests
	{
		/// <summary>
		/// A null result means the provider holds no connection to the control.
		/// </summary>
		static object ConnectionPoint(_EMListCtl_EventProvider p)
		{
			return typeof(_EMListCtl_EventProvider).GetField("m_ConnectionPoint", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(p);
		}

		[Fact]
		public void TheProviderRunsAHandlerUntilItIsRemovedOrDisposed()
		{
			AxMList l = HostedList();
			ListView view = ListViewOf(l);
			int runs = 0;
			_EMListCtl_DblClickEventHandler handler = delegate { runs++; };
			_EMListCtl_EventProvider p = new _EMListCtl_EventProvider(l.GetOcx());
			p.add_DblClick(handler);
			Raise(view, "OnDoubleClick", System.EventArgs.Empty);
			p.remove_DblClick(handler);
			Raise(view, "OnDoubleClick", System.EventArgs.Empty);
			p.add_DblClick(handler);
			// Dispose drops the handler that was just added again, so only the first raise counts
			// and runs ends at 1.
			p.Dispose();
			Raise(view, "OnDoubleClick", System.EventArgs.Empty);
			Assert.Equal(1, runs);
		}

		[Fact]
		public void TheConnectionPointIsReleasedAfterTheLastSinkAndTakenAgain()
		{
			AxMList l = HostedList();
			int runs = 0;
			_EMListCtl_ClickEventHandler one = delegate { runs++; };
			_EMListCtl_ClickEventHandler two = delegate { runs += 10; };
			_EMListCtl_EventProvider p = new _EMListCtl_EventProvider(l.GetOcx());
			// Removing a handler that was never added, or a delegate it does not hold, changes
			// nothing.
			p.remove_Click(one);
			p.add_Click(one);
			p.add_Click(two);
			p.remove_Click(delegate { });
			// With two still added the connection stays, so the next click runs only two, adding
			// 10.
			p.remove_Click(one);
			Assert.NotNull(ConnectionPoint(p));
			Raise(ListViewOf(l), "OnClick", System.EventArgs.Empty);
			// Removing the last handler releases the connection point; adding one takes it again,
			// and the next click adds 1, for a total of 11.
			p.remove_Click(two);
			Assert.Null(ConnectionPoint(p));
			p.add_Click(one);
			Assert.NotNull(ConnectionPoint(p));
			Raise(ListViewOf(l), "OnClick", System.EventArgs.Empty);
			Assert.Equal(11, runs);
		}

		class Painter : MCaptionPaint
		{
			public List<string> Seen = new List<string>();

			/// <summary>
			/// Asking for a 40-pixel caption pushes the ListView down to Top 40.
			/// </summary>
			public bool CaptionHeight(ref short Height)
			{
				Height = 40;
				return true;
			}

			public bool PaintCaption(MPicture picture)
			{
				picture.Cls();
				// Flags 3 fills the box from (0,0) to (10,10) with OLE colour 0xFF, so reading
				// back (5,5) gives FF.
				picture.Line(3, 0, 0, 10, 10, 0xFF);
				Seen.Add("box " + picture.Point(5, 5).ToString("X"));
				Seen.Add("text " + (picture.TextWidth("Events") > picture.TextWidth("E")));
				picture.DrawText("Events", 0, 0, 100, 40, TextOutFlags.tfCenter | TextOutFlags.tfVertCenter);
				return true;
			}
		}

		[Fact]
		public void ACaptionPainterSizesAndPaintsTheCaption()
		{
			AxMList l = HostedList();
			Painter painter = new Painter();
			l.CaptionPaintObject = painter;
			l.Refresh();
			Application.DoEvents();
			// Only the first two entries are checked, since the caption may be painted more than
			// once.
			Assert.Equal(new[] { "box FF", "text True" }, painter.Seen.GetRange(0, 2));
			Assert.Equal(40, ListViewOf(l).Top);
		}

		[Fact]
		public void ColumnsAreAddedRemovedAndListed()
		{
			AxMList l = HostedList();
			l.AddItem("a~b");
			ColumnsCollection columns = (ColumnsCollection)l.Columns;
			// Add(1) places the new column second: enumeration returns it at index 1, and the
			// ListView goes from two columns to three.
			object added = columns.Add(1);
			List<object> listed = new List<object>();
			foreach (object c in columns) listed.Add(c);
			Assert.Same(added, listed[1]);
			Assert.Equal(3, ListViewOf(l).Columns.Count);
			columns.Remove(added);
			Assert.Equal(2, ListViewOf(l).Columns.Count);
		}
	}
}
