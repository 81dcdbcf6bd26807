using System;
using System.Windows.Forms;
using AxTOGGLELib;

namespace ToggleDemo
{
    /// <summary>
    /// Puts an AxToggle on a form, handles its eight events, and plays the control's part by calling
    /// the callbacks of an AxToggleEventMulticaster made for it, as the control does on Windows.
    /// </summary>
    static class Program
    {
        static void Main()
        {
            Form form = new Form();
            AxToggle toggle = new AxToggle();
            form.Controls.Add(toggle);

            toggle.ClickEvent += (s, e) => Console.WriteLine("Click from " + s.GetType().Name);
            toggle.DblClick += (s, e) => Console.WriteLine("DblClick from " + s.GetType().Name);
            toggle.MouseDownEvent += (s, e) => Console.WriteLine("MouseDown button={0} shift={1} x={2} y={3}", e.button, e.shift, e.x, e.y);
            toggle.MouseMoveEvent += (s, e) => Console.WriteLine("MouseMove button={0} shift={1} x={2} y={3}", e.button, e.shift, e.x, e.y);
            toggle.MouseUpEvent += (s, e) => Console.WriteLine("MouseUp button={0} shift={1} x={2} y={3}", e.button, e.shift, e.x, e.y);
            toggle.KeyDownEvent += (s, e) => Console.WriteLine("KeyDown keyCode={0} shift={1}", e.keyCode, e.shift);
            toggle.KeyUpEvent += (s, e) => Console.WriteLine("KeyUp keyCode={0} shift={1}", e.keyCode, e.shift);
            toggle.KeyPressEvent += (s, e) =>
            {
                Console.WriteLine("KeyPress keyAscii={0}, changed to upper case", e.keyAscii);
                e.keyAscii = (short)char.ToUpper((char)e.keyAscii);
            };

            AxToggleEventMulticaster control = new AxToggleEventMulticaster(toggle);
            control.Click();
            control.DblClick();
            control.MouseDown(1, 0, 10, 20);
            control.MouseMove(1, 0, 15, 25);
            control.MouseUp(1, 0, 20, 30);

            short key = (short)Keys.A;
            control.KeyDown(ref key, 1);
            Console.WriteLine("KeyDown came back as " + key);
            short ascii = (short)'a';
            control.KeyPress(ref ascii);
            Console.WriteLine("KeyPress came back as '" + (char)ascii + "'");
            control.KeyUp(ref key, 1);
            Console.WriteLine("KeyUp came back as " + key);

            form.Dispose();
        }
    }
}
