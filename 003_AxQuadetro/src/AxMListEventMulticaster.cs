using System;
using System.Runtime.InteropServices;

namespace AxQuadetro
{
	/// <summary>
	/// Event sink that the control calls through the connection point. Each callback is turned into
	/// a managed event raised on the owning AxMList, with the AxMList as the sender.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[ComVisible(false)]
	public class AxMListEventMulticaster : Quadetro._EMListCtl
	{
		AxMList parent;

		public AxMListEventMulticaster(AxMList parent)
		{
			this.parent = parent ;
		}

		public void OnClick()
		{
			parent.RaiseOnClickEvent(parent, new EventArgs());
		}
	
		public void OnMouseMove(int Button, int Shift, int X, int Y)
		{
			// Button and Shift are narrowed to short to fit the event args constructors. Values
			// outside the short range would wrap.
			parent.RaiseOnMouseMoveEvent(parent,new _EMListCtl_MouseMoveEvent((short)Button, (short)Shift, X, Y));
		}
	
		public void OnMouseDown(int Button, int Shift, int X, int Y)
		{
			parent.RaiseOnMouseDownEvent(parent,new _EMListCtl_MouseDownEvent((short)Button, (short)Shift, X, Y));
		}
	
		public void OnMouseUp(int Button, int Shift, int X, int Y)
		{
			parent.RaiseOnMouseUpEvent(parent,new _EMListCtl_MouseUpEvent((short)Button, (short)Shift, X, Y));
		}

		public void OnDblClick()
		{
			parent.RaiseOnDblClick(parent, new EventArgs());
		}

	
		/// <summary>
		/// KeyCode arrives by ref, but only a copy goes into the event args, so handlers cannot
		/// change the key the control sees.
		/// </summary>
		public void OnKeyDown(ref int KeyCode, int Shift)
		{
			parent.RaiseOnKeyDownEvent(parent,new _EMListCtl_KeyDownEvent((short)KeyCode, (short)Shift));
		}

		public void OnKeyUp(ref int KeyCode, int Shift)
		{
			parent.RaiseOnKeyUpEvent(parent,new _EMListCtl_KeyUpEvent((short)KeyCode, (short)Shift));
		}

		public void OnKeyPress(ref int KeyAscii)
		{
			parent.RaiseOnKeyPressEvent(parent,new _EMListCtl_KeyPressEvent((short)KeyAscii));
		}

		public void OnRClick()
		{
			parent.RaiseOnRClick(parent, new EventArgs());
		}

	}
}
