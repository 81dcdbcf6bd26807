/*
 * Each of the control's six events with arguments gets a class holding those arguments as public,
 * writable fields and a handler delegate taking an object sender and that class. Click and
 * DblClick carry no arguments and use plain EventHandler instead. Because handlers can write the
 * fields, the key events can return values: the tests show that the written value reaches the
 * caller through its ref argument.
 */
namespace AxTOGGLELib
{
    // The arguments of the control's events, as AxToggleEventMulticaster wraps them, and their handlers.

    public delegate void _DToggleEvents_MouseUpEventHandler(object sender, _DToggleEvents_MouseUpEvent e);
    /// <summary>
    /// The delegates differ only in their argument class, so a handler written for one mouse event
    /// cannot be attached to another.
    /// </summary>
    public delegate void _DToggleEvents_MouseMoveEventHandler(object sender, _DToggleEvents_MouseMoveEvent e);
    public delegate void _DToggleEvents_MouseDownEventHandler(object sender, _DToggleEvents_MouseDownEvent e);
    public delegate void _DToggleEvents_KeyUpEventHandler(object sender, _DToggleEvents_KeyUpEvent e);
    public delegate void _DToggleEvents_KeyPressEventHandler(object sender, _DToggleEvents_KeyPressEvent e);
    public delegate void _DToggleEvents_KeyDownEventHandler(object sender, _DToggleEvents_KeyDownEvent e);

    public class _DToggleEvents_MouseUpEvent
    {
        /// <summary>
        /// Button and shift are shorts and x and y are ints, matching the interface callbacks. The
        /// three mouse classes have the same shape but are separate types.
        /// </summary>
        public short button, shift;
        public int x, y;

        public _DToggleEvents_MouseUpEvent(short button, short shift, int x, int y)
        {
            this.button = button; this.shift = shift; this.x = x; this.y = y;
        }
    }

    public class _DToggleEvents_MouseMoveEvent
    {
        public short button, shift;
        public int x, y;

        public _DToggleEvents_MouseMoveEvent(short button, short shift, int x, int y)
        {
            this.button = button; this.shift = shift; this.x = x; this.y = y;
        }
    }

    public class _DToggleEvents_MouseDownEvent
    {
        public short button, shift;
        public int x, y;

        public _DToggleEvents_MouseDownEvent(short button, short shift, int x, int y)
        {
            this.button = button; this.shift = shift; this.x = x; this.y = y;
        }
    }

    public class _DToggleEvents_KeyUpEvent
    {
        /// <summary>
        /// Only keyCode is a ref parameter in the KeyUp and KeyDown callbacks. Shift arrives by
        /// value, so a handler that changes it has no effect outside the handler.
        /// </summary>
        public short keyCode, shift;

        public _DToggleEvents_KeyUpEvent(short keyCode, short shift)
        {
            this.keyCode = keyCode; this.shift = shift;
        }
    }

    public class _DToggleEvents_KeyDownEvent
    {
        public short keyCode, shift;

        public _DToggleEvents_KeyDownEvent(short keyCode, short shift)
        {
            this.keyCode = keyCode; this.shift = shift;
        }
    }

    public class _DToggleEvents_KeyPressEvent
    {
        /// <summary>
        /// A handler can replace the character. For example, 97 ('a') minus 32 gives 65 ('A'), as
        /// the tests do.
        /// </summary>
        public short keyAscii;

        public _DToggleEvents_KeyPressEvent(short keyAscii)
        {
            this.keyAscii = keyAscii;
        }
    }
}
