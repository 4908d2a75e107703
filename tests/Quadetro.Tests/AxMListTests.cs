/*
 * Tests the AxMList wrapper against its control. Each test builds a list on a shown form with
 * HostedList, then drives it through the wrapper's members or through input raised on the inner
 * ListView. Results are checked both through the wrapper and on that ListView. Rows split into
 * columns at "~" unless ColDelimiter changes it. One test uses a wrapper with no host to show
 * which members need the attached control.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using AxQuadetro;
using Xunit;
using static Quadetro.Tests.Hosting;

namespace Quadetro.Tests
{
	/// <summary>The wrapper with its control, hosted on a form.</summary>
	public class AxMListTests
	{
		[Fact]
		public void ItemsAreAddedInsertedReplacedRemovedAndCleared()
		{
			AxMList l = HostedList();
			l.AddItem("b~2");
			// Inserting at 0 puts "a~1" ahead of "b~2", so NewIndex reports 0.
			object at = 0;
			l.AddItem("a~1", ref at);
			Assert.Equal(0, l.NewIndex);
			// PutItems with no position appends both rows, giving a~1, b~2, c~3, d~4; ReplaceItem
			// and set_List then change rows 1 and 2 in place.
			object items = new string[] { "c~3", "d~4" };
			l.PutItems(ref items);
			l.ReplaceItem("B~2", 1);
			l.set_List(2, "C~3");
			Assert.Equal(new[] { "a~1", "B~2", "C~3", "d~4" }, Rows(l));
			// Inserting "x" at 1 gives a~1, x, B~2, C~3, d~4; removing row 0 then leaves the four
			// rows checked next.
			object more = new string[] { "x" };
			object at1 = 1;
			l.PutItems(ref more, ref at1);
			l.RemoveItem(0);
			Assert.Equal(new[] { "x", "B~2", "C~3", "d~4" }, Rows(l));
			// An index past the end reads back as an empty string rather than throwing.
			Assert.Equal("", l.get_List(9));
			l.Clear();
			Assert.Equal(0, l.ListCount);
		}

		[Fact]
		public void EachRowKeepsItsColoursAndDataByName()
		{
			AxMList l = HostedList();
			l.AddItem("a");
			// Colours are OLE values with blue in the high byte: 0xFFFF00 is blue plus green, read
			// back as Aqua; 0xFF is Red; 0xFF00 is Lime; 0xD3D3D3 is LightGray.
			l.set_ItemBackColor(0, 0xFFFF00);
			l.set_ItemForeColor(0, 0xFF);
			l.set_ItemHiliteColor(0, 0xFF00);
			l.set_ItemHiliteTextColor(0, 0xD3D3D3);
			l.set_ItemData(0, 42);
			Assert.Equal("Aqua", l.get_ItemBackColor(0).Name);
			Assert.Equal("Red", l.get_ItemForeColor(0).Name);
			Assert.Equal("Lime", l.get_ItemHiliteColor(0).Name);
			Assert.Equal("LightGray", l.get_ItemHiliteTextColor(0).Name);
			Assert.Equal(42, l.get_ItemData(0));
			// The back colour also reaches the ListView item that shows the row.
			Assert.Equal(Color.Aqua, ListViewOf(l).Items[0].BackColor);
		}

		[Fact]
		public void SelectionAndScrollingFollowTheList()
		{
			AxMList l = HostedList();
			// Each row has two cells, the text before and after the "~".
			for (int i = 0; i < 100; i++)
				l.AddItem("row " + i + "~" + i);
			l.ListIndex = 3;
			Assert.True(l.get_Selected(3));
			// With MultiSelectSimple, selecting row 5 adds to row 3 instead of replacing it.
			l.MultiSelect = Quadetro.MultiSelectModes.MultiSelectSimple;
			l.set_Selected(5, true);
			Assert.True(l.get_Selected(3) && l.get_Selected(5));
			l.TopIndex = 40;
			Assert.Equal(40, l.TopIndex);
			ListView view = ListViewOf(l);
			// After TopIndex 40 that row is at the top of the view, so a press two pixels inside
			// its second cell lands in that cell and sets ColumnIndex to 1.
			Rectangle cell = view.Items[40].SubItems[1].Bounds;
			Raise(view, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, cell.X + 2, cell.Y + 2, 0));
			Assert.Equal(1, l.ColumnIndex);
		}

		[Fact]
		public void SortedRowsKeepTheirOrderAndNewIndexTellsWhereARowWent()
		{
			AxMList l = HostedList();
			l.AddItem("b~3");
			l.AddItem("a~1");
			l.set_ItemForeColor(1, 0xFF);
			// SortOrder "1d" sorts on the second cell, the number after "~", descending; 3 comes
			// before 1, so the order stays the same.
			l.Sorted = true;
			l.SortOrder = "1d";
			Assert.Equal(new[] { "b~3", "a~1" }, Rows(l));
			// While sorted, a new row goes to its sorted place: 2 falls between 3 and 1, so
			// NewIndex is 1, whereas sorting on the letters would have put "c" at 0.
			l.AddItem("c~2");
			Assert.Equal(1, l.NewIndex);
			// Sorting ascending moves a~1 to the top, and the red fore colour set on it moves with
			// it.
			l.SortOrder = "1a";
			Assert.Equal(new[] { "a~1", "c~2", "b~3" }, Rows(l));
			Assert.Equal("Red", l.get_ItemForeColor(0).Name);
		}

		[Fact]
		public void AppearanceAndStateAreKeptAndShown()
		{
			AxMList l = HostedList();
			ListView view = ListViewOf(l);
			l.Caption = "Events";
			l.CaptionAlignment = Quadetro.Alignment.AlignCenter;
			// ";" replaces "~" as the separator, so "a;b" fills two cells.
			l.ColDelimiter = ";";
			l.AddItem("a;b");
			Assert.Equal("b", view.Items[0].SubItems[1].Text);
			l.BackColor = Color.Black;
			l.ForeColor = Color.White;
			Assert.Equal(Color.Black, view.BackColor);
			Assert.Equal("White", l.ForeColor.Name);
			l.Font = new Font(FontFamily.GenericSansSerif, 14f);
			Assert.Equal(14f, l.Font.SizeInPoints, 1);
			Assert.Equal(14f, view.Font.SizeInPoints, 1);
			// Each of these appearance properties is checked on the ListView setting it maps to.
			l.VertDividers = Quadetro.DividerEffects.DividerEffectSingle;
			Assert.True(view.GridLines);
			l.ListBorderEffect = Quadetro.BorderEffects.BorderEffectNone;
			Assert.Equal(BorderStyle.None, view.BorderStyle);
			l.MousePointer = Quadetro.MousePointer.Hourglass;
			Assert.Equal(Cursors.WaitCursor, view.Cursor);
			l.Scrollbars = Quadetro.ScrollbarEnables.ScrollbarsNone;
			Assert.False(view.Scrollable);
			l.Enabled = false;
			Assert.False(view.Enabled);
			// These are checked only by reading them back from the wrapper.
			l.ThreedFaceColor = Color.Red;
			l.HiliteColor = Color.Lime;
			l.Version = "2.0";
			l.LicenseKey = "key";
			Assert.Equal(new object[] { "Events", Quadetro.Alignment.AlignCenter, "Red", "Lime", "2.0", "key" },
				new object[] { l.Caption, l.CaptionAlignment, l.ThreedFaceColor.Name, l.HiliteColor.Name, l.Version, l.LicenseKey });
			// hWnd is the handle of the control inside the wrapper, not of the wrapper itself.
			Assert.Equal(l.GetOcx(), Control.FromHandle(new IntPtr(l.hWnd)));
			Assert.False(l.MouseOverCaption);
		}

		[Fact]
		public void TheControlsEventsReachTheWrappersHandlers()
		{
			AxMList l = HostedList();
			l.AddItem("a");
			string seen = "";
			l.ClickEvent += delegate { seen += "click "; };
			l.DblClick += delegate { seen += "dblclick "; };
			l.RClick += delegate { seen += "rclick "; };
			l.MouseDownEvent += (s, e) => seen += "down " + e.button + " " + e.x + "," + e.y + " ";
			l.MouseMoveEvent += (s, e) => seen += "move ";
			l.MouseUpEvent += (s, e) => seen += "up " + e.button + " ";
			l.KeyDownEvent += (s, e) => seen += "keydown " + e.keyCode + " ";
			l.KeyUpEvent += (s, e) => seen += "keyup " + e.keyCode + " ";
			l.KeyPressEvent += (s, e) => seen += "press " + e.keyAscii + " ";
			ListView view = ListViewOf(l);
			// Mouse positions are reported in the wrapper's client coordinates, so the expected
			// point is the view's (5, 7) mapped across through screen coordinates.
			Point at = l.PointToClient(view.PointToScreen(new Point(5, 7)));
			Raise(view, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, 5, 7, 0));
			Raise(view, "OnMouseMove", new MouseEventArgs(MouseButtons.None, 0, 6, 7, 0));
			Raise(view, "OnMouseUp", new MouseEventArgs(MouseButtons.Right, 1, 6, 7, 0));
			Raise(view, "OnClick", EventArgs.Empty);
			Raise(view, "OnDoubleClick", EventArgs.Empty);
			Raise(view, "OnKeyDown", new KeyEventArgs(Keys.A));
			Raise(view, "OnKeyPress", new KeyPressEventArgs('a'));
			Raise(view, "OnKeyUp", new KeyEventArgs(Keys.A));
			// Buttons arrive as 1 for left and 2 for right, and a right mouse-up also raises
			// RClick ahead of Click; key codes are 65 for A and the key press carries 97 for 'a'.
			Assert.Equal("down 1 " + at.X + "," + at.Y + " move up 2 rclick click dblclick keydown 65 press 97 keyup 65 ", seen);
		}

		[Fact]
		public void MembersUsedBeforeTheControlIsAttachedThrow()
		{
			// Without BeginInit/EndInit on a form there is no control: the list's own members
			// throw, while BackColor, which comes from Control, still works.
			AxMList l = new AxMList();
			Assert.Throws<AxMList.InvalidActiveXStateException>(() => l.Caption);
			Assert.Throws<AxMList.InvalidActiveXStateException>(() => l.AddItem("a"));
			Assert.Throws<AxMList.InvalidActiveXStateException>(() => l.get_List(0));
			l.BackColor = Color.Red;
			Assert.Equal(Color.Red, l.BackColor);
		}

		[Fact]
		public void AboutShowsWhatTheControlIs()
		{
			AxMList l = HostedList();
			// About opens a message box; AnswerPrompts closes it and returns its text.
			Assert.Contains("stand-in", AnswerPrompts(l.About)[0]);
		}
	}
}
