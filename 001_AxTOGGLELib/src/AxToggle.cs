/*
 * AxHost supplies the underlying control object, which is kept in ocx. A multicaster built for
 * this wrapper is connected to the control's _DToggleEvents connection point and disconnected
 * again when AxHost detaches the sink. The Raise methods are internal, so only code in this
 * assembly, such as the multicaster, can fire the public events. Each Raise method passes its
 * sender and arguments through unchanged.
 */
using System;
using System.Windows.Forms;

namespace AxTOGGLELib
{
    /// <summary>
    /// The Windows Forms wrapper of the Toggle ActiveX control. The control's events come in through
    /// an AxToggleEventMulticaster and go out as the events below.
    /// </summary>
    public class AxToggle : AxHost
    {
        // Stands for the control's registered CLSID, which can't be had here (no COM).
        private const string ToggleClsid = "bd7ed90e-b045-468a-8b74-9613647ef895";

        /// <summary>
        /// Set by AttachInterfaces and handed to the connection point in CreateSink, so the sink
        /// can only be connected once the control object has been obtained.
        /// </summary>
        private TOGGLELib._DToggle ocx;
        private AxToggleEventMulticaster eventMulticaster;
        /// <summary>
        /// Non-null only while the sink is connected. DetachSink uses it to disconnect and then
        /// clears it.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;

        public AxToggle() : base(ToggleClsid)
        {
        }

        public event _DToggleEvents_MouseUpEventHandler MouseUpEvent;
        public event _DToggleEvents_MouseMoveEventHandler MouseMoveEvent;
        public event _DToggleEvents_MouseDownEventHandler MouseDownEvent;
        public event _DToggleEvents_KeyUpEventHandler KeyUpEvent;
        public event _DToggleEvents_KeyPressEventHandler KeyPressEvent;
        public event _DToggleEvents_KeyDownEventHandler KeyDownEvent;
        public event EventHandler DblClick;
        public event EventHandler ClickEvent;

        protected override void CreateSink()
        {
            // A new multicaster is made each time the sink is created. The cookie registers it as
            // the receiver of _DToggleEvents callbacks from ocx, so ocx must already be set at
            // this point.
            eventMulticaster = new AxToggleEventMulticaster(this);
            cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(TOGGLELib._DToggleEvents));
        }

        protected override void DetachSink()
        {
            // The null check makes a repeated DetachSink, or one that runs before CreateSink, do
            // nothing.
            if (cookie != null)
            {
                cookie.Disconnect();
                cookie = null;
            }
        }

        protected override void AttachInterfaces()
        {
            // The cast fails if the object returned by GetOcx does not implement _DToggle.
            ocx = (TOGGLELib._DToggle)GetOcx();
        }

        internal void RaiseOnMouseUpEvent(object sender, _DToggleEvents_MouseUpEvent e)
        {
            // The ?. operator skips the call when no handler is subscribed. The sender is passed
            // on as given rather than replaced with this wrapper, and the same holds for the seven
            // methods below.
            MouseUpEvent?.Invoke(sender, e);
        }

        internal void RaiseOnMouseMoveEvent(object sender, _DToggleEvents_MouseMoveEvent e)
        {
            MouseMoveEvent?.Invoke(sender, e);
        }

        internal void RaiseOnMouseDownEvent(object sender, _DToggleEvents_MouseDownEvent e)
        {
            MouseDownEvent?.Invoke(sender, e);
        }

        internal void RaiseOnKeyUpEvent(object sender, _DToggleEvents_KeyUpEvent e)
        {
            KeyUpEvent?.Invoke(sender, e);
        }

        internal void RaiseOnKeyPressEvent(object sender, _DToggleEvents_KeyPressEvent e)
        {
            KeyPressEvent?.Invoke(sender, e);
        }

        internal void RaiseOnKeyDownEvent(object sender, _DToggleEvents_KeyDownEvent e)
        {
            KeyDownEvent?.Invoke(sender, e);
        }

        internal void RaiseOnDblClick(object sender, EventArgs e)
        {
            DblClick?.Invoke(sender, e);
        }

        internal void RaiseOnClickEvent(object sender, EventArgs e)
        {
            ClickEvent?.Invoke(sender, e);
        }
    }
}
