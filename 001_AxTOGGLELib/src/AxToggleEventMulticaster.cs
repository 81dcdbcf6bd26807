/*
 * Receives the toggle control's event callbacks through the TOGGLELib._DToggleEvents interface and
 * forwards each one to the owning AxToggle. Each handler packs its arguments into an event-args
 * object and calls the matching Raise method on the parent, with the parent as sender. The key
 * handlers then copy the key value, which the parent's handlers may have changed, back into the
 * ref parameter.
 */
using System;

namespace AxTOGGLELib
{
    public class AxToggleEventMulticaster : TOGGLELib._DToggleEvents
    {

        /// <summary>
        /// Owning wrapper that raises every forwarded event, set by the constructor and passed as
        /// the sender.
        /// </summary>
        private AxToggle parent;

        public AxToggleEventMulticaster(AxToggle parent)
        {
            this.parent = parent;
        }

        public virtual void MouseUp(short button, short shift, int x, int y)
        {
            _DToggleEvents_MouseUpEvent e =
                new _DToggleEvents_MouseUpEvent(button, shift, x, y);

            parent.RaiseOnMouseUpEvent(parent, e);
        }// MouseUp

        public virtual void MouseMove(short button, short shift, int x, int y)
        {
            _DToggleEvents_MouseMoveEvent e =
                new _DToggleEvents_MouseMoveEvent(button, shift, x, y);

            parent.RaiseOnMouseMoveEvent(parent, e);
        }// MouseMove

        public virtual void MouseDown(short button, short shift, int x, int y)
        {
            _DToggleEvents_MouseDownEvent e =
                new _DToggleEvents_MouseDownEvent(button, shift, x, y);

            parent.RaiseOnMouseDownEvent(parent, e);
        }// MouseDown

        public virtual void KeyUp(ref short keyCode, short shift)
        {
            _DToggleEvents_KeyUpEvent e =
                new _DToggleEvents_KeyUpEvent(keyCode, shift);

            parent.RaiseOnKeyUpEvent(parent, e);

            // Copies back any change that handlers made to e.keyCode, so the caller sees it
            // through the ref parameter.
            keyCode = e.keyCode;
        }// KeyUp

        public virtual void KeyPress(ref short keyAscii)
        {
            _DToggleEvents_KeyPressEvent e =
                new _DToggleEvents_KeyPressEvent(keyAscii);

            parent.RaiseOnKeyPressEvent(parent, e);

            // Same write-back for keyAscii, so a value that a handler changed is returned to the
            // caller.
            keyAscii = e.keyAscii;
        }// KeyPress

        public virtual void KeyDown(ref short keyCode, short shift)
        {
            _DToggleEvents_KeyDownEvent e =
                new _DToggleEvents_KeyDownEvent(keyCode, shift);

            parent.RaiseOnKeyDownEvent(parent, e);

            keyCode = e.keyCode;
        }// KeyDown

        public virtual void DblClick()
        {
            // Double-click and click carry no data, so they send a plain EventArgs.
            EventArgs e = new EventArgs();

            parent.RaiseOnDblClick(parent, e);
        }// DblClick

        public virtual void Click()
        {
            EventArgs e = new EventArgs();

            parent.RaiseOnClickEvent(parent, e);
        }// Click
    }
}
