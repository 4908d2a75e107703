// Stand-in for the ActiveX list control this machine lacks: it hands its work on to a WinForms
// ListView in details view with a caption strip above it, and raises the control's events to the
// sinks advised on its connection point.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Windows.Forms;
using Quadetro;
using IFontDisp = stdole.IFontDisp;

namespace ActiveX
{
    /// <summary>
    /// Rows are strings split into columns on ColDelimiter; the rows and their colours and data are
    /// kept here and the ListView shows them. Mono's ListView lays out every row on each change
    /// outside BeginUpdate, so changes are batched in an update that a timer (which also ticks in
    /// Application.DoEvents) ends, and anything that needs the layout ends it first.
    /// </summary>
    [Guid("9FE255DF-F32E-11D0-9E15-444553540000")]
    public class MListControl : UserControl, IMListCtl, IConnectionPointContainer, IConnectionPoint
    {
        private const int NoConnection = unchecked((int)0x80040200);
        private const int CannotConnect = unchecked((int)0x80040202);
        private const int ColumnWidth = 100;

        private static readonly Cursor[] Pointers =
        {
            Cursors.Default, Cursors.Arrow, Cursors.Cross, Cursors.IBeam, Cursors.Default, Cursors.SizeAll,
            Cursors.SizeNESW, Cursors.SizeNS, Cursors.SizeNWSE, Cursors.SizeWE, Cursors.UpArrow, Cursors.WaitCursor,
            Cursors.No, Cursors.AppStarting, Cursors.Help, Cursors.SizeAll
        };

        private sealed class Row
        {
            internal string Text;
            internal uint? Fore, Back, Hilite, HiliteText;
            internal object Data;
        }

        /// <summary>The list's columns; once used, columns follow it and no longer grow with the rows.</summary>
        private sealed class ColumnSet : ColumnsCollection
        {
            private readonly MListControl owner;

            internal ColumnSet(MListControl owner)
            {
                this.owner = owner;
            }

            public object Add(short colindex)
            {
                ListView list = owner.list;
                ColumnHeader header = new ColumnHeader { Text = "", Width = ColumnWidth };
                list.Columns.Insert(Math.Max(0, Math.Min((int)colindex, list.Columns.Count)), header);
                owner.userColumns = true;
                owner.ShowAll();
                return header;
            }

            public void Remove(object Item)
            {
                ColumnHeader header = Item as ColumnHeader;
                if (header == null)
                {
                    int index = Convert.ToInt32(Item);
                    if (index < 0 || index >= owner.list.Columns.Count)
                        throw new ArgumentOutOfRangeException(nameof(Item));
                    header = owner.list.Columns[index];
                }
                owner.list.Columns.Remove(header);
                owner.userColumns = true;
                owner.ShowAll();
            }

            public IEnumerator GetEnumerator()
            {
                return owner.list.Columns.Cast<ColumnHeader>().ToList().GetEnumerator();
            }
        }

        private readonly List<Row> rows = new List<Row>();
        private readonly ListView list = new ListView();
        private readonly Panel caption = new Panel();
        private readonly Timer flushTimer = new Timer { Interval = 1 };
        private readonly Dictionary<int, _EMListCtl> sinks = new Dictionary<int, _EMListCtl>();
        private readonly ColumnSet columns;
        private int nextCookie = 1;
        private bool deferred, userColumns, sorted, descending, colRowOrder;
        private bool overHeading, overCaption, overList;
        private int sortColumn, newIndex = -1;
        private short columnIndex;
        private string captionText = "", delimiter = "~", sortOrder = "0a", version = "1.0", licenseKey = "";
        private uint foreColor = Ole(SystemColors.WindowText), backColor = Ole(SystemColors.Window);
        private uint hiliteColor = Ole(SystemColors.Highlight), hiliteTextColor = Ole(SystemColors.HighlightText);
        private uint vertDivColor = Ole(SystemColors.ControlDark), horzDivColor = Ole(SystemColors.ControlDark);
        private uint shadowColor = Ole(SystemColors.ControlDark), darkShadowColor = Ole(SystemColors.ControlDarkDark);
        private uint threedHiliteColor = Ole(SystemColors.ControlLightLight), faceColor = Ole(SystemColors.Control);
        private BorderEffects listBorder = BorderEffects.BorderEffectInset, captionBorder = BorderEffects.BorderEffectRaised;
        private BorderEffects headingsBorder = BorderEffects.BorderEffectRaised;
        private DividerEffects vertDividers, horzDividers;
        private MousePointer pointer;
        private ScrollbarEnables scrollbars;
        private MultiSelectModes multiSelect;
        private Alignment captionAlignment;
        private object paintObject;
        private Font font = DefaultFont;

        public MListControl()
        {
            columns = new ColumnSet(this);
            // A font of its own: the ambient one would come from the wrapper, whose Font asks this control.
            Font = font;
            list.View = View.Details;
            list.FullRowSelect = true;
            list.HideSelection = false;
            list.MultiSelect = false;
            list.HeaderStyle = ColumnHeaderStyle.Nonclickable;
            list.BorderStyle = Border(listBorder);
            list.Dock = DockStyle.Fill;
            caption.Dock = DockStyle.Top;
            caption.BorderStyle = Border(captionBorder);
            Controls.Add(list);
            Controls.Add(caption);
            ApplyColours();
            SizeCaption();

            flushTimer.Tick += (s, e) => Flush();
            caption.Paint += OnCaptionPaint;
            caption.Resize += (s, e) => caption.Invalidate();
            caption.Click += (s, e) => Raise(sink => sink.Click());
            list.Click += (s, e) => Raise(sink => sink.Click());
            list.DoubleClick += (s, e) => Raise(sink => sink.DblClick());
            list.MouseDown += OnListMouseDown;
            foreach (Control c in new Control[] { caption, list })
            {
                c.MouseDown += (s, e) => { Point p = At(c, e); Raise(sink => sink.MouseDown(Button(e.Button), Shift(ModifierKeys), p.X, p.Y)); };
                c.MouseUp += OnMouseUp;
                c.MouseMove += OnMouseMove;
                c.MouseLeave += (s, e) => overHeading = overCaption = overList = false;
            }
            list.KeyDown += (s, e) => Raise(sink => sink.KeyDown((short)e.KeyValue, Shift(e.Modifiers)));
            list.KeyUp += (s, e) => Raise(sink => sink.KeyUp((short)e.KeyValue, Shift(e.Modifiers)));
            list.KeyPress += (s, e) => Raise(sink => sink.KeyPress((short)e.KeyChar));
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                flushTimer.Dispose();
                sinks.Clear();
            }
            base.Dispose(disposing);
        }

        // ---- rows ----

        private Row RowAt(int index)
        {
            if (index < 0 || index >= rows.Count)
                throw new ArgumentOutOfRangeException("Index", index, "No row " + index + " in a list of " + rows.Count + ".");
            return rows[index];
        }

        private string[] Fields(string text) =>
            string.IsNullOrEmpty(delimiter) ? new[] { text } : text.Split(new[] { delimiter }, StringSplitOptions.None);

        private string SortKey(Row row)
        {
            string[] fields = Fields(row.Text);
            return sortColumn < fields.Length ? fields[sortColumn] : "";
        }

        private ListViewItem MakeItem(Row row)
        {
            string[] fields = Fields(row.Text);
            if (!userColumns)
            {
                while (list.Columns.Count < fields.Length)
                    list.Columns.Add("", ColumnWidth);
            }
            string[] cells = new string[Math.Max(1, list.Columns.Count)];
            for (int i = 0; i < cells.Length; i++)
                cells[i] = i < fields.Length ? fields[i] : "";
            ListViewItem item = new ListViewItem(cells) { Tag = row };
            ColourItem(item);
            return item;
        }

        private void ColourItem(ListViewItem item)
        {
            Row row = (Row)item.Tag;
            item.ForeColor = Ole(row.Fore ?? foreColor);
            item.BackColor = Ole(row.Back ?? backColor);
        }

        private void InsertRow(int index, string text)
        {
            Row row = new Row { Text = text ?? "" };
            rows.Insert(index, row);
            Defer();
            list.Items.Insert(index, MakeItem(row));
        }

        private void ShowRow(int index)
        {
            bool selected = list.Items[index].Selected;
            Defer();
            list.Items[index] = MakeItem(rows[index]);
            if (selected)
                Select(index, true);
        }

        /// <summary>Rebuilds every item from the rows, keeping the selected rows selected.</summary>
        private void ShowAll()
        {
            Row[] selected = list.SelectedItems.Cast<ListViewItem>().Select(item => (Row)item.Tag).ToArray();
            Defer();
            list.Items.Clear();
            list.Items.AddRange(rows.Select(MakeItem).ToArray());
            foreach (Row row in selected)
                Select(rows.IndexOf(row), true);
        }

        private void Resort()
        {
            if (!sorted)
                return;
            // OrderBy and OrderByDescending are stable: equal rows keep their order.
            List<Row> ordered = descending
                ? rows.OrderByDescending(SortKey, StringComparer.CurrentCultureIgnoreCase).ToList()
                : rows.OrderBy(SortKey, StringComparer.CurrentCultureIgnoreCase).ToList();
            rows.Clear();
            rows.AddRange(ordered);
            ShowAll();
        }

        /// <summary>Where a new row goes in the sorted rows: after every row that sorts equal to it.</summary>
        private int SortedPlace(string text)
        {
            string key = SortKey(new Row { Text = text ?? "" });
            int low = 0, high = rows.Count;
            while (low < high)
            {
                int mid = (low + high) / 2;
                int c = string.Compare(key, SortKey(rows[mid]), StringComparison.CurrentCultureIgnoreCase);
                if ((descending ? -c : c) < 0)
                    high = mid;
                else
                    low = mid + 1;
            }
            return low;
        }

        private void Add(string text, int? index)
        {
            if (index.HasValue && (index < 0 || index > rows.Count))
                throw new ArgumentOutOfRangeException("Index", index, "Rows can be inserted at 0 to " + rows.Count + ".");
            int at = index ?? (sorted ? SortedPlace(text) : rows.Count);
            InsertRow(at, text);
            newIndex = at;
        }

        private static int? OptionalIndex(object index) =>
            index == null || index is Missing || index is DBNull ? (int?)null : Convert.ToInt32(index);

        // ---- the ListView's update batching and selection ----

        private void Defer()
        {
            if (deferred)
                return;
            deferred = true;
            list.BeginUpdate();
            flushTimer.Start();
        }

        private void Flush()
        {
            if (!deferred)
                return;
            deferred = false;
            flushTimer.Stop();
            list.EndUpdate();
        }

        private void Select(int index, bool selected)
        {
            Flush();
            list.Items[index].Selected = selected;
        }

        private ListViewItem HitItem(Point p, out int column)
        {
            column = 0;
            Flush();
            // Mono's HitTest throws for points outside the client area.
            if (!list.ClientRectangle.Contains(p))
                return null;
            ListViewHitTestInfo hit = list.HitTest(p);
            if (hit.Item == null)
                return null;
            column = hit.SubItem != null ? hit.Item.SubItems.IndexOf(hit.SubItem) : 0;
            return hit.Item;
        }

        private int HeaderBottom()
        {
            Flush();
            if (list.HeaderStyle == ColumnHeaderStyle.None)
                return 0;
            ListViewItem top = list.Items.Count > 0 ? list.TopItem : null;
            return top != null ? top.Bounds.Top : list.Font.Height + 6;
        }

        // ---- events ----

        private void Raise(Action<_EMListCtl> call)
        {
            foreach (_EMListCtl sink in sinks.Values.ToArray())
                call(sink);
        }

        private static short Button(MouseButtons b) => (short)(((b & MouseButtons.Left) != 0 ? 1 : 0)
            | ((b & MouseButtons.Right) != 0 ? 2 : 0) | ((b & MouseButtons.Middle) != 0 ? 4 : 0));

        /// <summary>A mouse position on the caption or the list, in the control's own pixels.</summary>
        private Point At(Control c, MouseEventArgs e) => PointToClient(c.PointToScreen(e.Location));

        private static short Shift(Keys k) =>
            (short)(((k & Keys.Shift) != 0 ? 1 : 0) | ((k & Keys.Control) != 0 ? 2 : 0) | ((k & Keys.Alt) != 0 ? 4 : 0));

        /// <summary>Takes the clicked column and makes sure the clicked row is selected before Click/DblClick.</summary>
        private void OnListMouseDown(object sender, MouseEventArgs e)
        {
            int column;
            ListViewItem item = HitItem(e.Location, out column);
            if (item == null)
                return;
            columnIndex = (short)column;
            if (!item.Selected && ModifierKeys == Keys.None)
            {
                list.SelectedItems.Clear();
                item.Selected = item.Focused = true;
            }
        }

        private void OnMouseUp(object sender, MouseEventArgs e)
        {
            Point p = At((Control)sender, e);
            Raise(sink => sink.MouseUp(Button(e.Button), Shift(ModifierKeys), p.X, p.Y));
            if (e.Button == MouseButtons.Right)
                Raise(sink => sink.RClick());
        }

        private void OnMouseMove(object sender, MouseEventArgs e)
        {
            Control c = (Control)sender;
            overCaption = c == caption;
            overHeading = c == list && e.Y < HeaderBottom();
            overList = c == list && !overHeading;
            Point p = At(c, e);
            Raise(sink => sink.MouseMove(Button(e.Button), Shift(ModifierKeys), p.X, p.Y));
        }

        // ---- caption and appearance ----

        private void OnCaptionPaint(object sender, PaintEventArgs e)
        {
            MCaptionPaint painter = paintObject as MCaptionPaint;
            if (painter != null)
            {
                using (PictureSurface surface = new PictureSurface(caption.ClientSize, caption.Font, caption.BackColor, caption.ForeColor))
                {
                    if (painter.PaintCaption(surface))
                    {
                        e.Graphics.DrawImageUnscaled(surface.Bitmap, 0, 0);
                        return;
                    }
                }
            }
            TextFormatFlags align = captionAlignment == Alignment.AlignRight ? TextFormatFlags.Right
                : captionAlignment == Alignment.AlignCenter ? TextFormatFlags.HorizontalCenter : TextFormatFlags.Left;
            Rectangle r = Rectangle.Inflate(caption.ClientRectangle, -3, 0);
            TextRenderer.DrawText(e.Graphics, captionText, caption.Font, r, caption.ForeColor,
                align | TextFormatFlags.VerticalCenter | TextFormatFlags.SingleLine | TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix);
        }

        /// <summary>The caption strip's height: the font's, unless the caption painter gives another.</summary>
        private void SizeCaption()
        {
            short height = (short)(font.Height + 6 + caption.Height - caption.ClientSize.Height), asked = height;
            MCaptionPaint painter = paintObject as MCaptionPaint;
            caption.Height = Math.Max(0, (int)(painter != null && painter.CaptionHeight(ref asked) ? asked : height));
            caption.Invalidate();
        }

        private void ApplyColours()
        {
            list.ForeColor = caption.ForeColor = Ole(foreColor);
            list.BackColor = Ole(backColor);
            caption.BackColor = Ole(faceColor);
            foreach (ListViewItem item in list.Items)
                ColourItem(item);
        }

        private void ShowDividers() =>
            list.GridLines = vertDividers != DividerEffects.DividerEffectNone || horzDividers != DividerEffects.DividerEffectNone;

        private static BorderStyle Border(BorderEffects effect) => effect == BorderEffects.BorderEffectNone ? BorderStyle.None
            : effect == BorderEffects.BorderEffectSingle ? BorderStyle.FixedSingle : BorderStyle.Fixed3D;

        private static Color Ole(uint color) => ColorTranslator.FromOle((int)color);
        private static uint Ole(Color color) => (uint)ColorTranslator.ToOle(color);

        // ---- IMListCtl: items ----

        void IMListCtl.AddItem(string Item, ref object Index) => Add(Item, OptionalIndex(Index));

        void IMListCtl.PutItems(ref object Items, ref object Index)
        {
            IEnumerable items = Items is string || !(Items is IEnumerable) ? new[] { Items } : (IEnumerable)Items;
            int? at = OptionalIndex(Index);
            foreach (object item in items)
            {
                Add(Convert.ToString(item), at);
                if (at.HasValue)
                    at++;
            }
        }

        void IMListCtl.RemoveItem(int Index)
        {
            RowAt(Index);
            rows.RemoveAt(Index);
            Defer();
            list.Items.RemoveAt(Index);
        }

        void IMListCtl.ReplaceItem(string NewItem, int Index)
        {
            RowAt(Index).Text = NewItem ?? "";
            ShowRow(Index);
        }

        void IMListCtl.Clear()
        {
            rows.Clear();
            Defer();
            list.Items.Clear();
            newIndex = -1;
        }

        string IMListCtl.get_List(int Index) => Index >= 0 && Index < rows.Count ? rows[Index].Text : "";
        void IMListCtl.set_List(int Index, string pVal) => ((IMListCtl)this).ReplaceItem(pVal, Index);

        int IMListCtl.ListCount
        {
            get { return rows.Count; }
            set
            {
                Defer();
                while (rows.Count > Math.Max(0, value))
                {
                    rows.RemoveAt(rows.Count - 1);
                    list.Items.RemoveAt(rows.Count);
                }
                while (rows.Count < value)
                    InsertRow(rows.Count, "");
            }
        }

        int IMListCtl.InternalListCount { get { return rows.Count; } set { ((IMListCtl)this).ListCount = value; } }
        int IMListCtl.NewIndex => newIndex;

        uint IMListCtl.get_ItemForeColor(int Index) => RowAt(Index).Fore ?? foreColor;
        uint IMListCtl.get_ItemBackColor(int Index) => RowAt(Index).Back ?? backColor;
        uint IMListCtl.get_ItemHiliteColor(int Index) => RowAt(Index).Hilite ?? hiliteColor;
        uint IMListCtl.get_ItemHiliteTextColor(int Index) => RowAt(Index).HiliteText ?? hiliteTextColor;
        object IMListCtl.get_ItemData(int Index) => RowAt(Index).Data;
        void IMListCtl.set_ItemHiliteColor(int Index, uint pVal) => RowAt(Index).Hilite = pVal;
        void IMListCtl.set_ItemHiliteTextColor(int Index, uint pVal) => RowAt(Index).HiliteText = pVal;
        void IMListCtl.set_ItemData(int Index, object pVal) => RowAt(Index).Data = pVal;

        void IMListCtl.set_ItemForeColor(int Index, uint pVal)
        {
            RowAt(Index).Fore = pVal;
            ColourItem(list.Items[Index]);
        }

        void IMListCtl.set_ItemBackColor(int Index, uint pVal)
        {
            RowAt(Index).Back = pVal;
            ColourItem(list.Items[Index]);
        }

        // ---- IMListCtl: selection, scrolling, sorting, columns ----

        int IMListCtl.ListIndex
        {
            get
            {
                ListViewItem focused = list.FocusedItem;
                if (focused != null && focused.Selected)
                    return focused.Index;
                return list.SelectedIndices.Count > 0 ? list.SelectedIndices[0] : -1;
            }
            set
            {
                if (value >= 0)
                    RowAt(value);
                Flush();
                list.SelectedItems.Clear();
                if (value < 0)
                    return;
                ListViewItem item = list.Items[value];
                item.Selected = item.Focused = true;
                item.EnsureVisible();
            }
        }

        bool IMListCtl.get_Selected(int Index) => Index >= 0 && Index < rows.Count && list.Items[Index].Selected;

        void IMListCtl.set_Selected(int Index, bool pVal)
        {
            RowAt(Index);
            Select(Index, pVal);
        }

        MultiSelectModes IMListCtl.MultiSelect
        {
            get { return multiSelect; }
            set { list.MultiSelect = (multiSelect = value) != MultiSelectModes.MultiSelectNone; }
        }

        int IMListCtl.TopIndex
        {
            get
            {
                Flush();
                ListViewItem top = list.Items.Count > 0 ? list.TopItem : null;
                return top != null ? top.Index : 0;
            }
            set
            {
                RowAt(value);
                Flush();
                list.TopItem = list.Items[value];
            }
        }

        short IMListCtl.ColumnIndex => columnIndex;
        object IMListCtl.Columns => columns;
        bool IMListCtl.Sorted { get { return sorted; } set { sorted = value; Resort(); } }

        string IMListCtl.SortOrder
        {
            get { return sortOrder; }
            set
            {
                string s = (value ?? "").Trim();
                int digits = 0;
                while (digits < s.Length && char.IsDigit(s[digits]))
                    digits++;
                sortColumn = digits > 0 ? int.Parse(s.Substring(0, digits)) : 0;
                descending = s.EndsWith("d", StringComparison.OrdinalIgnoreCase);
                sortOrder = value;
                Resort();
            }
        }

        string IMListCtl.ColDelimiter
        {
            get { return delimiter; }
            set
            {
                delimiter = value ?? "";
                if (sorted)
                    Resort();
                else
                    ShowAll();
            }
        }

        bool IMListCtl.ColRowOrder { get { return colRowOrder; } set { colRowOrder = value; } }

        // ---- IMListCtl: appearance and state ----

        string IMListCtl.Caption { get { return captionText; } set { captionText = value ?? ""; caption.Invalidate(); } }
        Alignment IMListCtl.CaptionAlignment { get { return captionAlignment; } set { captionAlignment = value; caption.Invalidate(); } }
        object IMListCtl.CaptionPaintObject { get { return paintObject; } set { paintObject = value; SizeCaption(); } }
        BorderEffects IMListCtl.ListBorderEffect { get { return listBorder; } set { list.BorderStyle = Border(listBorder = value); } }

        BorderEffects IMListCtl.CaptionBorderEffect
        {
            get { return captionBorder; }
            set
            {
                caption.BorderStyle = Border(captionBorder = value);
                SizeCaption();
            }
        }

        /// <summary>Kept only: a ListView's headings have no border of their own to set.</summary>
        BorderEffects IMListCtl.HeadingsBorderEffect { get { return headingsBorder; } set { headingsBorder = value; } }

        DividerEffects IMListCtl.VertDividers { get { return vertDividers; } set { vertDividers = value; ShowDividers(); } }
        DividerEffects IMListCtl.HorzDividers { get { return horzDividers; } set { horzDividers = value; ShowDividers(); } }

        /// <summary>Divider, 3-D and hilite colours are kept: a ListView draws these parts in system colours.</summary>
        uint IMListCtl.VertDivForeColor { get { return vertDivColor; } set { vertDivColor = value; } }
        uint IMListCtl.HorzDivForeColor { get { return horzDivColor; } set { horzDivColor = value; } }
        uint IMListCtl.ThreedShadowColor { get { return shadowColor; } set { shadowColor = value; } }
        uint IMListCtl.ThreedDarkShadowColor { get { return darkShadowColor; } set { darkShadowColor = value; } }
        uint IMListCtl.ThreedHiliteColor { get { return threedHiliteColor; } set { threedHiliteColor = value; } }
        uint IMListCtl.HiliteColor { get { return hiliteColor; } set { hiliteColor = value; } }
        uint IMListCtl.HiliteTextColor { get { return hiliteTextColor; } set { hiliteTextColor = value; } }
        uint IMListCtl.ThreedFaceColor { get { return faceColor; } set { faceColor = value; ApplyColours(); } }
        uint IMListCtl.BackColor { get { return backColor; } set { backColor = value; ApplyColours(); } }
        uint IMListCtl.ForeColor { get { return foreColor; } set { foreColor = value; ApplyColours(); } }

        IFontDisp IMListCtl.Font { get { return new AxHost.FontDisp(font); } set { ((IMListCtl)this).let_Font(value); } }

        /// <summary>Takes the font by value; the list and caption strip inherit it from this control.</summary>
        void IMListCtl.let_Font(IFontDisp ppFont)
        {
            AxHost.FontDisp disp = ppFont as AxHost.FontDisp;
            if (disp != null)
                font = disp.Font;
            else if (ppFont != null)
                font = new Font(ppFont.Name, (float)ppFont.Size, (ppFont.Bold ? FontStyle.Bold : 0) | (ppFont.Italic ? FontStyle.Italic : 0)
                    | (ppFont.Underline ? FontStyle.Underline : 0) | (ppFont.Strikethrough ? FontStyle.Strikeout : 0));
            Font = font;
            SizeCaption();
        }

        bool IMListCtl.Enabled { get { return Enabled; } set { Enabled = value; } }
        bool IMListCtl.TabStop { get { return TabStop; } set { TabStop = list.TabStop = value; } }

        MousePointer IMListCtl.MousePointer
        {
            get { return pointer; }
            set
            {
                pointer = value;
                Cursor = list.Cursor = caption.Cursor = (int)value >= 0 && (int)value < Pointers.Length ? Pointers[(int)value] : Cursors.Default;
            }
        }

        ScrollbarEnables IMListCtl.Scrollbars
        {
            get { return scrollbars; }
            set { list.Scrollable = (scrollbars = value) != ScrollbarEnables.ScrollbarsNone; }
        }

        bool IMListCtl.MouseOverHeading => overHeading;
        bool IMListCtl.MouseOverCaption => overCaption;
        bool IMListCtl.MouseOverList => overList;
        int IMListCtl.hWnd => unchecked((int)Handle.ToInt64());
        string IMListCtl.Version { get { return version; } set { version = value; } }
        string IMListCtl.LicenseKey { get { return licenseKey; } set { licenseKey = value; } }

        void IMListCtl.MakeDirty() => Invalidate(true);

        void IMListCtl.Refresh()
        {
            caption.Invalidate();
            list.Invalidate();
        }

        void IMListCtl.About()
        {
            MessageBox.Show("List control stand-in (stubs/ActiveX): a managed control that hands its rows to a WinForms ListView "
                + "in place of the ActiveX list control this machine lacks.", "About the list control");
        }

        // ---- connection point for _EMListCtl ----

        void IConnectionPointContainer.FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            if (riid != typeof(_EMListCtl).GUID)
                throw new COMException("The list control has no connection point for " + riid + ".", NoConnection);
            ppCP = this;
        }

        void IConnectionPoint.Advise(object pUnkSink, out int pdwCookie)
        {
            _EMListCtl sink = pUnkSink as _EMListCtl;
            if (sink == null)
                throw new COMException("The sink does not implement _EMListCtl.", CannotConnect);
            pdwCookie = nextCookie++;
            sinks.Add(pdwCookie, sink);
        }

        void IConnectionPoint.Unadvise(int dwCookie)
        {
            if (!sinks.Remove(dwCookie))
                throw new COMException("No sink is advised with cookie " + dwCookie + ".", NoConnection);
        }

        void IConnectionPoint.GetConnectionInterface(out Guid pIID) => pIID = typeof(_EMListCtl).GUID;
        void IConnectionPoint.GetConnectionPointContainer(out IConnectionPointContainer ppCPC) => ppCPC = this;
        void IConnectionPointContainer.EnumConnectionPoints(out IEnumConnectionPoints ppEnum) => throw new NotImplementedException();
        void IConnectionPoint.EnumConnections(out IEnumConnections ppEnum) => throw new NotImplementedException();
    }
}
