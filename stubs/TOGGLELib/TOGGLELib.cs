// Stand-in for TOGGLELib, the interop assembly of the Toggle ActiveX control, which can't be had
// here (there is no COM). It holds only the types that AxTOGGLELib uses and does none of the
// control's work: the control's part, calling the _DToggleEvents callbacks, is played by the caller.
namespace TOGGLELib
{
    /// <summary>The control's own interface, as which AxToggle holds the control.</summary>
    public interface _DToggle
    {
    }

    /// <summary>The control's event interface, whose callbacks a connected sink receives.</summary>
    public interface _DToggleEvents
    {
        void MouseUp(short button, short shift, int x, int y);
        void MouseMove(short button, short shift, int x, int y);
        void MouseDown(short button, short shift, int x, int y);
        void KeyUp(ref short keyCode, short shift);
        void KeyPress(ref short keyAscii);
        void KeyDown(ref short keyCode, short shift);
        void DblClick();
        void Click();
    }
}
