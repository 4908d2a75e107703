/*
 * Receives event calls through the Quadetro._EMListCtl interface and forwards each one to the
 * owning AxMList, wrapping any arguments in an event-args object and passing that AxMList as the
 * sender. The only state is the parent reference set at construction.
 */
using System;
using System.Runtime.InteropServices;

namespace AxQuadetro
{
	/// <summary>
	/// No class interface is generated and the type is not exposed to COM type export.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[ComVisible(false)]
	public class AxMListEventMulticaster : Quadetro._EMListCtl
	{
		/// <summary>
		/// Set only by the constructor. Every method dereferences it, so a null parent makes each
		/// call throw NullReferenceException.
		/// </summary>
		AxMList parent;

		public AxMListEventMulticaster(AxMList parent)
		{
			this.parent = parent ;
		}

		public void Click()
		{
			parent.RaiseOnClickEvent(parent, new EventArgs());
		}
	
		public void MouseMove(short Button, short Shift, int X, int Y)
		{
			// Button, Shift, X and Y pass through unchanged.
			parent.RaiseOnMouseMoveEvent(parent,new _EMListCtl_MouseMoveEvent(Button, Shift, X, Y));
		}
	
		public void MouseDown(short Button, short Shift, int X, int Y)
		{
			parent.RaiseOnMouseDownEvent(parent,new _EMListCtl_MouseDownEvent(Button, Shift, X, Y));
		}
	
		public void MouseUp(short Button, short Shift, int X, int Y)
		{
			parent.RaiseOnMouseUpEvent(parent,new _EMListCtl_MouseUpEvent(Button, Shift, X, Y));
		}

		public void DblClick()
		{
			parent.RaiseOnDblClick(parent, new EventArgs());
		}

	
		/// <summary>
		/// KeyCode arrives by value and a copy goes into the event args, so handlers cannot
		/// change the key the control sees.
		/// </summary>
		public void KeyDown(short KeyCode, short Shift)
		{
			parent.RaiseOnKeyDownEvent(parent,new _EMListCtl_KeyDownEvent(KeyCode, Shift));
		}

		public void KeyUp(short KeyCode, short Shift)
		{
			parent.RaiseOnKeyUpEvent(parent,new _EMListCtl_KeyUpEvent(KeyCode, Shift));
		}

		public void KeyPress(short KeyAscii)
		{
			parent.RaiseOnKeyPressEvent(parent,new _EMListCtl_KeyPressEvent(KeyAscii));
		}

		public void RClick()
		{
			// Like Click and DblClick, this carries no data, so a new empty EventArgs is sent.
			parent.RaiseOnRClick(parent, new EventArgs());
		}

	}
}
