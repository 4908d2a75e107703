/*
 * Wraps an ActiveX list control in a WinForms AxHost and forwards properties, methods and events
 * between managed callers and the COM object. AttachInterfaces caches the typed interface in ocx.
 * CreateSink reads ocx and links an AxMListEventMulticaster to the control through a connection
 * point, which DetachSink later disconnects. Nearly every member checks ocx and throws
 * InvalidActiveXStateException when it is null, while the ambient colour, font and enabled members
 * fall back to a base Control value instead. Callbacks from the control reach the multicaster,
 * which calls the internal RaiseOn methods here, and those invoke the delegates gathered by the
 * custom event accessors.
 */
using System;
using System.Runtime.InteropServices;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Reflection;
using System.Windows.Forms;
using System.Runtime.CompilerServices;
using Microsoft.Win32;

namespace AxQuadetro
{
	/// <summary>
	/// Hosts the ActiveX list box identified by this class id. Every member that reaches the
	/// control needs the COM object to be attached first, and ocx stays null until AttachInterfaces
	/// has run.
	/// </summary>
	[DesignTimeVisible(true)]
	[System.Windows.Forms.AxHost.Clsid("{9fe255df-f32e-11d0-9e15-444553540000}")]
	public class AxMList : System.Windows.Forms.AxHost
	{
		/// <summary>
		/// Null until AttachInterfaces succeeds. Because failures there are swallowed, null is also
		/// what a failed cast or creation leaves behind.
		/// </summary>
		private Quadetro.IMListCtl ocx;
		/// <summary>
		/// Keeps the event sink reachable for as long as the connection exists.
		/// </summary>
		private AxMListEventMulticaster eventMulticaster;
		/// <summary>
		/// Connection to the control's event source. DetachSink uses it to unhook, so it has to
		/// survive from CreateSink until then.
		/// </summary>
		private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;
		/// <summary>
		/// Backing delegates for the events below. They are separate from the base Control events
		/// of the same kinds, which these do not replace.
		/// </summary>
		private System.EventHandler _ClickEvent;
		/// <summary>
		/// Each delegate field is filled by its event's add accessor, emptied by remove, and
		/// invoked only by the matching RaiseOn method further down. While a field is null, nobody
		/// is subscribed.
		/// </summary>
		private _EMListCtl_MouseMoveEventHandler _MouseMoveEvent;
		private _EMListCtl_MouseDownEventHandler _MouseDownEvent;
		private _EMListCtl_MouseUpEventHandler _MouseUpEvent;
		/// <summary>
		/// The double-click and right-click callbacks carry no data, so these fields keep the plain
		/// EventHandler type and the multicaster passes a fresh, empty EventArgs.
		/// </summary>
		private System.EventHandler _DblClick;
		private _EMListCtl_KeyDownEventHandler _KeyDownEvent;
		private _EMListCtl_KeyUpEventHandler _KeyUpEvent;
		private _EMListCtl_KeyPressEventHandler _KeyPressEvent;
		private System.EventHandler _RClick;

		/// <summary>
		/// Passes the same class id as the attribute above, so AxHost creates this control. The
		/// About box is wired to the control's own About method.
		/// </summary>
		public AxMList()
			: base("9fe255df-f32e-11d0-9e15-444553540000")
		{
			// The delegate points at About below, which throws InvalidActiveXStateException while
			// ocx is null, so the About box works only after the interface has been attached.
			SetAboutBoxDelegate(new System.Windows.Forms.AxHost.AboutBoxDelegate(About));
		}


#region IMListCtl members

/// <summary>
/// The ambient properties BackColor, Font, ForeColor and Enabled fall back to the base Control
/// value while the control is missing or PropsValid is false, so they can be read during design and
/// construction without throwing.
/// </summary>
[DispId(-501)]
		[Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[ComAliasName("System.UInt32")]
		public override System.Drawing.Color BackColor 
		{
			// PropsValid is checked together with ocx. If the object is attached but its
			// properties are not yet valid, the read returns the locally stored base colour
			// instead of querying the control.
			get 
			{    //color.fromOLE
				// Converts the OLE colour returned by the control into a Color.
				return (ocx!=null && PropsValid())? System.Windows.Forms.AxHost.GetColorFromOleColor(this.ocx.BackColor):base.BackColor;
			}
			set 
			{
				// The base value is set first, so the setting is kept even when no control is
				// attached yet. It is pushed to the control only once one exists.
				base.BackColor = value;
				if (ocx != null) 
				{
					// GetOleColorFromColor stores red in the lowest byte, so Color.Red reaches the
					// control as 0x000000FF, not as the ARGB value 0xFFFF0000.
					ocx.BackColor = System.Windows.Forms.AxHost.GetOleColorFromColor(value);
				}
			}
		}

		/// <summary>
		/// Negative dispatch ids such as this one are the standard OLE stock-property ids, while
		/// the positive ids further down belong to the control's own interface.
		/// </summary>
		[DispId(-512)]
		[ComAliasName("stdole.IFontDisp")]
		[Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override System.Drawing.Font Font 
		{
			get 
			{
				// This is the same two-part guard as the ambient colours: the control's font is
				// read only when ocx is attached and PropsValid reports that its properties can be
				// used.
				if (ocx != null && PropsValid())
				{
					// GetFontFromIFont converts the COM font interface the control holds into a
					// managed Font.
					return System.Windows.Forms.AxHost.GetFontFromIFont(ocx.Font);
				}
				return base.Font;
			}

			set 
			{
				// As with BackColor, the base Font is kept so that the getter has something to
				// return before the control exists.
				base.Font = value;
				// GetIFontFromFont returns a plain object, so it is cast to the IFontDisp the
				// property expects. The conversion runs only once a control exists to receive it.
				if (ocx != null)
					ocx.Font = (stdole.IFontDisp) System.Windows.Forms.AxHost.GetIFontFromFont(value);
	
			}
		}

		[DispId(-513)]
		[Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[ComAliasName("System.UInt32")]
		public override System.Drawing.Color ForeColor 
		{
			get 
			{    //color.fromOLE
				// ForeColor follows the BackColor pattern exactly: the attached control answers
				// when its properties are valid, and otherwise the base value does.
				return (ocx!=null && PropsValid())? System.Windows.Forms.AxHost.GetColorFromOleColor(this.ocx.ForeColor):base.ForeColor;
			}

			set 
			{
				base.ForeColor = value;
				if (ocx != null) 
					ocx.ForeColor = System.Windows.Forms.AxHost.GetOleColorFromColor(value);
			}
		}  



		/// <summary>
		/// From here on, the control-specific properties throw InvalidActiveXStateException
		/// whenever the control is not attached. No base fallback is used for them.
		/// </summary>
		[DispId(-516)]
		[Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual bool TabStop 
		{
			// TabStop is declared virtual here rather than overriding Control.TabStop, so it hides
			// the base member. Code holding a plain Control reference reads the WinForms value,
			// and only an AxMList reference reaches the control.
			get 
			{
				// The exception records the member name and whether a get or a set ran too early.
				// Every guard below follows this form, with the name and kind changed to match.
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TabStop",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				return  ocx.TabStop;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TabStop",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.TabStop=  value;
			}
		}


		/// <summary>
		/// The caption text passes through unchanged in both directions. A null or empty string is
		/// handed to the control as it is, with no substitute value.
		/// </summary>
		[DispId(-518)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual string Caption 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Caption",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				return  ocx.Caption;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Caption",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.Caption=  value;
			}
		}


		[DispId(-521)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  Quadetro.MousePointer   MousePointer 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MousePointer",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				// The enum value is returned and stored exactly as the control gives and takes it.
				// The wrapper does no range check, so a cast integer outside the enum's members is
				// forwarded too.
				return  ocx.MousePointer;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MousePointer",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.MousePointer=  value;
			}
		}


		/// <summary>
		/// The list, caption and headings borders use the same BorderEffects enum but are three
		/// separate properties. Setting one leaves the other two unchanged.
		/// </summary>
		[DispId(1)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  Quadetro.BorderEffects   ListBorderEffect 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ListBorderEffect",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				return  ocx.ListBorderEffect;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ListBorderEffect",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.ListBorderEffect=  value;
			}
		}


		[DispId(2)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  Quadetro.BorderEffects   CaptionBorderEffect 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CaptionBorderEffect",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				return  ocx.CaptionBorderEffect;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CaptionBorderEffect",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.CaptionBorderEffect=  value;
			}
		}


		[DispId(3)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  Quadetro.BorderEffects   HeadingsBorderEffect 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HeadingsBorderEffect",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				return  ocx.HeadingsBorderEffect;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HeadingsBorderEffect",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.HeadingsBorderEffect=  value;
			}
		}


		[DispId(4)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  string   ColDelimiter 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ColDelimiter",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				return  ocx.ColDelimiter;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ColDelimiter",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				// Any string, including an empty one, is forwarded to the control without
				// validation. Whatever the control does with the delimiter happens inside it.
				ocx.ColDelimiter=  value;
			}
		}


		/// <summary>
		/// The colour properties are stored by the control as OLE colour integers. Get and set
		/// convert in both directions through AxHost helpers.
		/// </summary>
		[DispId(7)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[ComAliasName("System.UInt32")]
		public virtual  System.Drawing.Color ThreedShadowColor 
		{
			get 
			{    //color.fromOLE
				// This colour has no base Control property to fall back on, so unlike BackColor
				// the read cannot be served before attachment and throws instead.
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ThreedShadowColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				// GetColorFromOleColor reads the low byte as red and the third byte as blue. For
				// example, 0x00FF0000 becomes pure blue, and a value whose high byte is 0x80 is
				// taken as a system colour index.
				return System.Windows.Forms.AxHost.GetColorFromOleColor(this.ocx.ThreedShadowColor);
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ThreedShadowColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				// This is the reverse conversion. Color.Blue is stored as 0x00FF0000, and a named
				// system colour is stored as its system colour reference, not as fixed RGB.
				ocx.ThreedShadowColor=  System.Windows.Forms.AxHost.GetOleColorFromColor(value);
			}
		}


		[DispId(8)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[ComAliasName("System.UInt32")]
		public virtual  System.Drawing.Color ThreedDarkShadowColor 
		{
			get 
			{    //color.fromOLE
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ThreedDarkShadowColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				// Both 3-D shadow colours and the highlight and face colours below use the same
				// conversion and throw the same way when ocx is null.
				return System.Windows.Forms.AxHost.GetColorFromOleColor(this.ocx.ThreedDarkShadowColor);
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ThreedDarkShadowColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.ThreedDarkShadowColor=  System.Windows.Forms.AxHost.GetOleColorFromColor(value);
			}
		}


		[DispId(9)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[ComAliasName("System.UInt32")]
		public virtual  System.Drawing.Color ThreedHiliteColor 
		{
			get 
			{    //color.fromOLE
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ThreedHiliteColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				return System.Windows.Forms.AxHost.GetColorFromOleColor(this.ocx.ThreedHiliteColor);
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ThreedHiliteColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.ThreedHiliteColor=  System.Windows.Forms.AxHost.GetOleColorFromColor(value);
			}
		}


		[DispId(10)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[ComAliasName("System.UInt32")]
		public virtual  System.Drawing.Color ThreedFaceColor 
		{
			get 
			{    //color.fromOLE
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ThreedFaceColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				return System.Windows.Forms.AxHost.GetColorFromOleColor(this.ocx.ThreedFaceColor);
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ThreedFaceColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.ThreedFaceColor=  System.Windows.Forms.AxHost.GetOleColorFromColor(value);
			}
		}


		/// <summary>
		/// This has both a getter and a setter. What writing a count means is decided by the
		/// control itself.
		/// </summary>
		[DispId(15)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  int   ListCount 
		{
			// The count is read fresh from the control on every access. Nothing here caches it or
			// compares it with InternalListCount.
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ListCount",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				return  ocx.ListCount;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ListCount",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.ListCount=  value;
			}
		}


		[DispId(19)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  Quadetro.Alignment   CaptionAlignment 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CaptionAlignment",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				return  ocx.CaptionAlignment;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CaptionAlignment",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.CaptionAlignment=  value;
			}
		}


		[DispId(20)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  int   ListIndex 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ListIndex",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				// The index is passed through without a range check. Any int, negative values
				// included, reaches the control, which decides how to treat it.
				return  ocx.ListIndex;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ListIndex",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.ListIndex=  value;
			}
		}


		/// <summary>
		/// This is read-only and 16-bit, unlike the int row indexes ListIndex and TopIndex.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(21)]
		public virtual  System.Int16   ColumnIndex 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ColumnIndex",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				// The Int16 result widens implicitly to int, so it can be compared with ListIndex
				// or TopIndex without an explicit cast.
				return  ocx.ColumnIndex;
			}

		}


		[DispId(22)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  int   TopIndex 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TopIndex",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				return  ocx.TopIndex;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TopIndex",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				// The row number goes straight to the control. The wrapper neither clamps it to
				// ListCount nor scrolls anything itself.
				ocx.TopIndex=  value;
			}
		}


		/// <summary>
		/// Returned as an untyped COM object. Callers have to cast it to whatever column collection
		/// the control exposes.
		/// </summary>
		[DispId(23)]
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  object   Columns 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Columns",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				// Each read asks the control again. The wrapper keeps no reference to the returned
				// object between calls.
				return  ocx.Columns;
			}

		}


		/// <summary>
		/// Browsable(false) keeps this out of the property grid, as with Columns and hWnd. Code can
		/// still read and write it.
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(26)]
		public virtual  int InternalListCount 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("InternalListCount",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				return  ocx.InternalListCount;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("InternalListCount",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.InternalListCount=  value;
			}
		}


		[DispId(27)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  Quadetro.MultiSelectModes   MultiSelect 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MultiSelect",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				// The selection mode is only passed through here. get_Selected and set_Selected
				// below query and change single rows without consulting this value in the wrapper.
				return  ocx.MultiSelect;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MultiSelect",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.MultiSelect=  value;
			}
		}


		[DispId(28)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[ComAliasName("System.UInt32")]
		public virtual  System.Drawing.Color HiliteColor 
		{
			get 
			{    //color.fromOLE
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HiliteColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				// The per-item highlight getters below convert the same way, but their setters
				// take raw uint values rather than a Color.
				return System.Windows.Forms.AxHost.GetColorFromOleColor(this.ocx.HiliteColor);
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HiliteColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.HiliteColor=  System.Windows.Forms.AxHost.GetOleColorFromColor(value);
			}
		}


		[DispId(29)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[ComAliasName("System.UInt32")]
		public virtual  System.Drawing.Color HiliteTextColor 
		{
			get 
			{    //color.fromOLE
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HiliteTextColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				return System.Windows.Forms.AxHost.GetColorFromOleColor(this.ocx.HiliteTextColor);
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HiliteTextColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.HiliteTextColor=  System.Windows.Forms.AxHost.GetOleColorFromColor(value);
			}
		}


		[DispId(34)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  bool   Sorted 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Sorted",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				// Sorted and SortOrder are set independently of each other. Nothing in the wrapper
				// keeps the flag and the order string consistent.
				return  ocx.Sorted;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Sorted",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.Sorted=  value;
			}
		}


		[DispId(35)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  string   SortOrder 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SortOrder",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				return  ocx.SortOrder;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SortOrder",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.SortOrder=  value;
			}
		}


		[DispId(36)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  bool   MouseOverHeading 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MouseOverHeading",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				// The three MouseOver flags are read live from the control on every access and
				// never cached. A read inside a MouseMoveEvent handler therefore reflects what the
				// control reports at that moment.
				return  ocx.MouseOverHeading;
			}

		}


		[DispId(37)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  bool   MouseOverCaption 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MouseOverCaption",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				return  ocx.MouseOverCaption;
			}

		}


		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(38)]
		public virtual  bool   MouseOverList 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MouseOverList",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				return  ocx.MouseOverList;
			}

		}


		[DispId(13)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  string   Version 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Version",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				// Version has a setter as well as a getter in the wrapper. What a write means is
				// left entirely to the control.
				return  ocx.Version;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Version",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.Version=  value;
			}
		}


		[DispId(40)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  Quadetro.DividerEffects   VertDividers 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("VertDividers",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				// The vertical and horizontal dividers are separate properties sharing the
				// DividerEffects enum. Each has its own colour property below.
				return  ocx.VertDividers;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("VertDividers",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.VertDividers=  value;
			}
		}


		[DispId(41)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  Quadetro.DividerEffects   HorzDividers 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HorzDividers",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				return  ocx.HorzDividers;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HorzDividers",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.HorzDividers=  value;
			}
		}


		[DispId(42)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[ComAliasName("System.UInt32")]
		public virtual  System.Drawing.Color VertDivForeColor 
		{
			get 
			{    //color.fromOLE
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("VertDivForeColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				// The divider colours use the same OLE conversion as the other colour properties
				// and have no base fallback.
				return System.Windows.Forms.AxHost.GetColorFromOleColor(this.ocx.VertDivForeColor);
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("VertDivForeColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.VertDivForeColor=  System.Windows.Forms.AxHost.GetOleColorFromColor(value);
			}
		}


		[DispId(43)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[ComAliasName("System.UInt32")]
		public virtual  System.Drawing.Color HorzDivForeColor 
		{
			get 
			{    //color.fromOLE
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HorzDivForeColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				return System.Windows.Forms.AxHost.GetColorFromOleColor(this.ocx.HorzDivForeColor);
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HorzDivForeColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.HorzDivForeColor=  System.Windows.Forms.AxHost.GetOleColorFromColor(value);
			}
		}


		[DispId(44)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  object   CaptionPaintObject 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CaptionPaintObject",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				// The property is typed as object in both directions, so any value the caller
				// supplies is passed through unchecked and the getter returns whatever the control
				// holds.
				return  ocx.CaptionPaintObject;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CaptionPaintObject",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.CaptionPaintObject=  value;
			}
		}


		[DispId(46)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  bool   ColRowOrder 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ColRowOrder",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				// This is a plain flag forwarded in both directions. The wrapper attaches no
				// meaning to it.
				return  ocx.ColRowOrder;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ColRowOrder",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.ColRowOrder=  value;
			}
		}


		/// <summary>
		/// A 32-bit int. On a 64-bit process a window handle may not fit this type.
		/// </summary>
		[DispId(-515)]
		[ComAliasName("System.Int32")]
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  int   hWnd 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("hWnd",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				// The value is read from the control's own property, not from this AxHost's
				// Handle.
				return  ocx.hWnd;
			}

		}


		/// <summary>
		/// Read-only. This is the value the control reports for the most recently added item.
		/// </summary>
		[DispId(51)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  int   NewIndex 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("NewIndex",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				return  ocx.NewIndex;
			}

		}


		[DispId(52)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  Quadetro.ScrollbarEnables   Scrollbars 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Scrollbars",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				// The enum goes to the control as given. Which scroll bars actually appear is
				// decided inside the control.
				return  ocx.Scrollbars;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Scrollbars",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.Scrollbars=  value;
			}
		}


		/// <summary>
		/// Both the base Control and the control itself are updated, so WinForms focus and input
		/// handling agree with the control's own state.
		/// </summary>
		[Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(-514)]
		public override bool   Enabled 
		{
			get 
			{
				// Enabled uses the same fallback as the ambient colours: base.Enabled answers
				// until the control is attached and its properties are valid.
				return (ocx!=null && PropsValid())?ocx.Enabled:base.Enabled;
			}

			set 
			{
				base.Enabled= value;
				if (ocx != null) 
					ocx.Enabled= value;
			}
		}


		[DispId(53)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual  string   LicenseKey 
		{
			get 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LicenseKey",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);

				// The key is forwarded unchanged and the wrapper keeps no copy. It cannot be set
				// before attachment, because the setter throws while ocx is null.
				return  ocx.LicenseKey;
			}

			set 
			{
				if (ocx == null) 
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LicenseKey",System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);

				ocx.LicenseKey=  value;
			}
		}


		// EMListCtl Event handlers


		public event System.EventHandler ClickEvent
		{	
			// Synchronized accessors lock the instance while delegates are combined or removed, so
			// concurrent subscriptions do not lose handlers.
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				// Adding builds a new combined delegate and stores it in the field. Adding null
				// leaves the field unchanged.
				this._ClickEvent += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				// Removing drops the last matching occurrence. Removing a handler that was never
				// added does nothing, and removing the only one sets the field back to null.
				this._ClickEvent -= value;
			}
		}

		/// <summary>
		/// The event args types carry the mouse and key values forwarded from the multicaster.
		/// </summary>
		public event  _EMListCtl_MouseMoveEventHandler MouseMoveEvent
		{	
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				// Combining does not remove duplicates, so the same handler added twice runs twice
				// for each mouse move.
				this._MouseMoveEvent += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				this._MouseMoveEvent -= value;
			}
		}

		/// <summary>
		/// The Event suffix keeps this apart from Control.MouseDown, which remains the base
		/// WinForms event. Subscribing to one does not subscribe to the other.
		/// </summary>
		public event  _EMListCtl_MouseDownEventHandler MouseDownEvent
		{	
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				this._MouseDownEvent += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				this._MouseDownEvent -= value;
			}
		}

		public event  _EMListCtl_MouseUpEventHandler MouseUpEvent
		{	
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				this._MouseUpEvent += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				this._MouseUpEvent -= value;
			}
		}

		/// <summary>
		/// The base WinForms event is called DoubleClick, so this name does not clash and carries
		/// no suffix.
		/// </summary>
		public event System.EventHandler DblClick
		{	
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				this._DblClick += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				this._DblClick -= value;
			}
		}

		public event  _EMListCtl_KeyDownEventHandler KeyDownEvent
		{	
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				this._KeyDownEvent += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				this._KeyDownEvent -= value;
			}
		}

		public event  _EMListCtl_KeyUpEventHandler KeyUpEvent
		{	
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				this._KeyUpEvent += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				this._KeyUpEvent -= value;
			}
		}

		/// <summary>
		/// The event args are built from the single character code the control passes to the
		/// multicaster.
		/// </summary>
		public event  _EMListCtl_KeyPressEventHandler KeyPressEvent
		{	
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				this._KeyPressEvent += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				this._KeyPressEvent -= value;
			}
		}

		/// <summary>
		/// Handlers receive an empty EventArgs with no position. Coordinates are available only
		/// through the mouse-down and mouse-up events.
		/// </summary>
		public event System.EventHandler RClick
		{	
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				this._RClick += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				this._RClick -= value;
			}
		}



		// IMListCtl Methods:

		public virtual  object  get_ItemData( int   index )
		{
			// This pairs with set_ItemData below. Both pass the row index through without a range
			// check and return or store an untyped object.
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_ItemData",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			return  ocx.get_ItemData( index);
		}

		public virtual  void  set_ItemData( int  index,  object  pVal )
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("set_ItemData",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			ocx.set_ItemData( index,  pVal );
		}

		/// <summary>
		/// The constructor registers this method as the About box delegate, so the designer's About
		/// command and a direct call follow the same path.
		/// </summary>
		public virtual  void  About()
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("About",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			ocx.About();
		}

		/// <summary>
		/// The one-argument overload omits the optional index. Invoking through reflection with
		/// Missing.Value lets COM treat the argument as not supplied, because the interface method
		/// itself has two parameters.
		/// </summary>
		public virtual  void  PutItems(ref  object  items)
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PutItems",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			// Reflection copies ref arguments back into the array. Slot 0 is read back after the
			// call, so any change the control makes to items reaches the caller.
			object[] args = new object[2];
			// Slot 0 holds items and slot 1 the optional index, matching the parameter order of
			// the interface method being invoked.
			args[0] = items;
			// Missing.Value is the value COM interop sends as an omitted optional argument, so the
			// control sees the index as not supplied.
			args[1] =  Missing.Value;

			// GetMethod with a name alone throws AmbiguousMatchException if the interface type
			// declares more than one PutItems. An error raised by the control arrives wrapped in
			// TargetInvocationException, unlike the direct call in the overload below.
			typeof(Quadetro.IMListCtl).GetMethod("PutItems").Invoke(ocx,args);
			items =  args[0];
		}

		/// <summary>
		/// This overload passes both arguments by ref, so the control may rewrite either of them.
		/// </summary>
		public virtual  void  PutItems( ref object  items,  ref object  index)
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PutItems",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
							
			// This is an early-bound call, so a failure from the control surfaces directly rather
			// than wrapped in a TargetInvocationException.
			ocx.PutItems( ref items,  ref index);
		}

		/// <summary>
		/// Refresh is declared virtual without override, so it hides Control.Refresh. Through an
		/// AxMList reference it calls the control's Refresh, while through a Control reference the
		/// WinForms repaint runs instead.
		/// </summary>
		public virtual  void  Refresh()
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Refresh",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			ocx.Refresh();
		}

		public virtual  bool  get_Selected( int   index )
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_Selected",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			// The selection of one row is queried directly. The wrapper keeps no selection state
			// of its own.
			return  ocx.get_Selected( index);
		}

		public virtual  void  set_Selected( int  index,  bool  pVal )
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("set_Selected",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			ocx.set_Selected( index,  pVal);
		}

		/// <summary>
		/// Same pattern as PutItems: the index is passed as Missing.Value. Here nothing is copied
		/// back, because item is not passed by ref.
		/// </summary>
		public virtual  void  AddItem( string   item )
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AddItem",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			object[] args = new object[2];
			// The string is stored in the object array, and a null item becomes a null argument to
			// the invoked method.
			args[0] = item;
			args[1] =  Missing.Value;

			// This lookup and invoke follow the same rules as in PutItems: there must be a single
			// AddItem on the interface, and errors from the control come back wrapped in
			// TargetInvocationException.
			typeof(Quadetro.IMListCtl).GetMethod("AddItem").Invoke(ocx,args);

		}

		public virtual  void  AddItem( string  item,  ref object  index)
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AddItem",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			// Because index is passed by ref, whatever the interop call leaves in it is visible to
			// the caller afterwards.
			ocx.AddItem( item,  ref index);
		}

		public virtual  void  RemoveItem( int   index )
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RemoveItem",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			// The index is not checked against ListCount here. An out-of-range value is handled by
			// the control.
			ocx.RemoveItem( index);
		}

		public virtual  void  ReplaceItem( string  newItem,  int  index )
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ReplaceItem",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			// The text comes first and the index second, the opposite order from set_List.
			ocx.ReplaceItem( newItem,  index);
		}

		public virtual  string  get_List( int   index )
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_List",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			// The string is returned as the control gives it, with no conversion.
			return  ocx.get_List( index);
		}

		public virtual  void  set_List( int  index,  string   pVal )
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("set_List",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			ocx.set_List( index,  pVal );
		}

		public virtual  void  MakeDirty()
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MakeDirty",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			// This forwards the call and nothing more. The wrapper tracks no dirty flag of its
			// own.
			ocx.MakeDirty();
		}

		public virtual  void  Clear()
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Clear",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			// Clear is forwarded straight to the control. It does not touch any of the wrapper's
			// event subscriptions.
			ocx.Clear();
		}

		/// <summary>
		/// The getters return a Color, but the matching setters take the raw uint OLE value.
		/// Callers setting these colours must do the conversion themselves, for example with
		/// ColorTranslator.ToOle.
		/// </summary>
		public virtual  System.Drawing.Color  get_ItemForeColor( int   index )
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_ItemForeColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			return System.Windows.Forms.AxHost.GetColorFromOleColor(ocx.get_ItemForeColor( index));
		}

		/// <summary>
		/// Pass an OLE value here. Red is 0x000000FF, as produced by
		/// ColorTranslator.ToOle(Color.Red), because OLE colours put red in the lowest byte.
		/// </summary>
		public virtual  void  set_ItemForeColor( int  index,  uint pVal )
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("set_ItemForeColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			ocx.set_ItemForeColor( index,  pVal );
		}

		public virtual  System.Drawing.Color  get_ItemBackColor( int   index )
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_ItemBackColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			// The back colour is converted just like the fore colour, and its setter below
			// likewise takes a raw uint.
			return System.Windows.Forms.AxHost.GetColorFromOleColor(ocx.get_ItemBackColor( index));
		}

		public virtual  void  set_ItemBackColor( int  index,  uint pVal )
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("set_ItemBackColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			ocx.set_ItemBackColor( index,  pVal );
		}

		public virtual  System.Drawing.Color  get_ItemHiliteColor( int   index )
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_ItemHiliteColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			return System.Windows.Forms.AxHost.GetColorFromOleColor(ocx.get_ItemHiliteColor( index));
		}

		public virtual  void  set_ItemHiliteColor( int  index,  uint pVal )
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("set_ItemHiliteColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			// The per-item highlight value is stored without the Color conversion that the
			// list-wide HiliteColor setter performs.
			ocx.set_ItemHiliteColor( index,  pVal );
		}

		public virtual  System.Drawing.Color  get_ItemHiliteTextColor( int   index )
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_ItemHiliteTextColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			return System.Windows.Forms.AxHost.GetColorFromOleColor(ocx.get_ItemHiliteTextColor( index));
		}

		public virtual  void  set_ItemHiliteTextColor( int  index,  uint pVal )
		{
			if (ocx == null) 
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("set_ItemHiliteTextColor",System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);

			// The highlight text colour uses the same raw-uint convention as the other per-item
			// setters.
			ocx.set_ItemHiliteTextColor( index,  pVal );
		}

#endregion

		/// <summary>
		/// Connects the multicaster to the control's event interface. Any failure is swallowed, so
		/// in that case no event on this class ever fires and no error is reported.
		/// </summary>
		protected override void CreateSink()
		{
			try
			{
				// The multicaster is given this AxMList so its callbacks can raise events here. It
				// must exist before the cookie, because the cookie constructor registers it with
				// the control.
				eventMulticaster = new AxMListEventMulticaster(this);
				// The connection is made on ocx, so it relies on AttachInterfaces having set the
				// field first. The typeof argument names the event interface the multicaster
				// implements.
				cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(Quadetro._EMListCtl));
			}
			catch (System.Exception)
			{
			}
		}

		/// <summary>
		/// Swallows errors, including a null cookie when CreateSink failed before assigning it.
		/// </summary>
		protected override void DetachSink()
		{
			try
			{
				// The cookie is not reset after Disconnect, so the field keeps the same object
				// afterwards.
				cookie.Disconnect();
			}
			catch (System.Exception)
			{
			}
		}

		/// <summary>
		/// Caches the typed interface. If the cast fails, ocx stays null and later members throw
		/// InvalidActiveXStateException instead of the error happening here.
		/// </summary>
		protected override void AttachInterfaces()
		{
			try
			{
				// Casting the COM object to the interface performs a QueryInterface. If the
				// control does not support it, the InvalidCastException is caught and ocx is left
				// unchanged.
				ocx = (Quadetro.IMListCtl) GetOcx();
			}
			catch (System.Exception)
			{
			}
		}

		/// <summary>
		/// The delegate is read twice. If a handler is removed on another thread between the check
		/// and the call, the call can hit null.
		/// </summary>
		internal void RaiseOnClickEvent(object sender, System.EventArgs e)
		{
			if (_ClickEvent != null)
				_ClickEvent(sender, e);
		}

		internal void RaiseOnMouseMoveEvent(object sender, _EMListCtl_MouseMoveEvent e)
		{
			// The sender is the AxMList passed in by the multicaster, not the COM object, so
			// handlers can cast it back to the wrapper.
			if (_MouseMoveEvent != null)
				_MouseMoveEvent(sender, e);
		}

		internal void RaiseOnMouseDownEvent(object sender, _EMListCtl_MouseDownEvent e)
		{
			// An exception thrown by a handler propagates out through the multicaster's callback
			// and back into the COM call that fired the event.
			if (_MouseDownEvent != null)
				_MouseDownEvent(sender, e);
		}

		internal void RaiseOnMouseUpEvent(object sender, _EMListCtl_MouseUpEvent e)
		{
			if (_MouseUpEvent != null)
				_MouseUpEvent(sender, e);
		}

		internal void RaiseOnDblClick(object sender, System.EventArgs e)
		{
			if (_DblClick != null)
				_DblClick(sender, e);
		}

		internal void RaiseOnKeyDownEvent(object sender, _EMListCtl_KeyDownEvent e)
		{
			// The key code and shift state reach handlers exactly as the control reported them to
			// the multicaster.
			if (_KeyDownEvent != null)
				_KeyDownEvent(sender, e);
		}

		internal void RaiseOnKeyUpEvent(object sender, _EMListCtl_KeyUpEvent e)
		{
			if (_KeyUpEvent != null)
				_KeyUpEvent(sender, e);
		}

		internal void RaiseOnKeyPressEvent(object sender, _EMListCtl_KeyPressEvent e)
		{
			if (_KeyPressEvent != null)
				_KeyPressEvent(sender, e);
		}

		internal void RaiseOnRClick(object sender, System.EventArgs e)
		{
			// The right-click event uses the same null check and invocation as the plain click
			// above.
			if (_RClick != null)
				_RClick(sender, e);
		}

	}
}
