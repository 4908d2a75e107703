/*
 * Six argument classes carry mouse and key event values as public fields. Each constructor copies
 * its parameters into them in order. Six delegates each pair a sender object with one of these
 * argument objects. Nothing in this file raises the events or reads the fields: the types only
 * carry values from whoever builds them to the handlers. The fields are public and not readonly,
 * so a handler can overwrite them.
 */
namespace AxQuadetro
{
	/// <summary>
	/// Event arguments and handlers for the control's events that carry values; the values are
	/// the ones the control passed to the multicaster.
	/// </summary>
	public class _EMListCtl_MouseMoveEvent
	{
		/// <summary>
		/// These are declared short, matching the Int16 button and shift parameters that the sink's
		/// MouseMove receives, so the values pass without conversion.
		/// </summary>
		public short button;
		public short shift;
		public int x;
		public int y;

		public _EMListCtl_MouseMoveEvent(short button, short shift, int x, int y)
		{
			this.button = button;
			this.shift = shift;
			this.x = x;
			this.y = y;
		}
	}

	public class _EMListCtl_MouseDownEvent
	{
		public short button;
		public short shift;
		public int x;
		public int y;

		public _EMListCtl_MouseDownEvent(short button, short shift, int x, int y)
		{
			this.button = button;
			this.shift = shift;
			this.x = x;
			this.y = y;
		}
	}

	public class _EMListCtl_MouseUpEvent
	{
		public short button;
		public short shift;
		public int x;
		public int y;

		public _EMListCtl_MouseUpEvent(short button, short shift, int x, int y)
		{
			this.button = button;
			this.shift = shift;
			this.x = x;
			this.y = y;
		}
	}

	public class _EMListCtl_KeyDownEvent
	{
		public short keyCode;
		public short shift;

		public _EMListCtl_KeyDownEvent(short keyCode, short shift)
		{
			this.keyCode = keyCode;
			this.shift = shift;
		}
	}

	public class _EMListCtl_KeyUpEvent
	{
		public short keyCode;
		public short shift;

		public _EMListCtl_KeyUpEvent(short keyCode, short shift)
		{
			this.keyCode = keyCode;
			this.shift = shift;
		}
	}

	public class _EMListCtl_KeyPressEvent
	{
		public short keyAscii;

		public _EMListCtl_KeyPressEvent(short keyAscii)
		{
			this.keyAscii = keyAscii;
		}
	}

	/// <summary>
	/// Unlike the same-named Quadetro delegates, which the sink calls with the raw values, these
	/// take a sender and one argument object.
	/// </summary>
	public delegate void _EMListCtl_MouseMoveEventHandler(object sender, _EMListCtl_MouseMoveEvent e);
	public delegate void _EMListCtl_MouseDownEventHandler(object sender, _EMListCtl_MouseDownEvent e);
	public delegate void _EMListCtl_MouseUpEventHandler(object sender, _EMListCtl_MouseUpEvent e);
	public delegate void _EMListCtl_KeyDownEventHandler(object sender, _EMListCtl_KeyDownEvent e);
	public delegate void _EMListCtl_KeyUpEventHandler(object sender, _EMListCtl_KeyUpEvent e);
	public delegate void _EMListCtl_KeyPressEventHandler(object sender, _EMListCtl_KeyPressEvent e);
}
