/*
 * Each of the toggle's events gets a handler that prints what it receives, and then the
 * multicaster's callbacks are called once each in a fixed order. The key callbacks take their
 * codes by reference, so the upper-casing done by the KeyPress handler shows up in the caller's
 * variable afterwards.
 */
using System;
using System.Windows.Forms;
using AxTOGGLELib;

namespace ToggleDemo
{
    /// <summary>
    /// Puts an AxToggle on a form, handles its eight events, and plays the control's part through
    /// an AxToggleEventMulticaster made for it, as the control does on Windows.
    /// </summary>
    static class Program
    {
        static void Main()
        {
            Form form = new Form();
            AxToggle toggle = new AxToggle();
            form.Controls.Add(toggle);

            // The tests expect the sender to be the toggle itself, so this prints its type name,
            // AxToggle.
            toggle.ClickEvent += (s, e) => Console.WriteLine("Click from " + s.GetType().Name);
            toggle.DblClick += (s, e) => Console.WriteLine("DblClick from " + s.GetType().Name);
            toggle.MouseDownEvent += (s, e) => Console.WriteLine("MouseDown {0} {1} at {2},{3}", e.button, e.shift, e.x, e.y);
            toggle.MouseMoveEvent += (s, e) => Console.WriteLine("MouseMove {0} {1} at {2},{3}", e.button, e.shift, e.x, e.y);
            toggle.MouseUpEvent += (s, e) => Console.WriteLine("MouseUp {0} {1} at {2},{3}", e.button, e.shift, e.x, e.y);
            toggle.KeyDownEvent += (s, e) => Console.WriteLine("KeyDown {0} shift {1}", e.keyCode, e.shift);
            toggle.KeyUpEvent += (s, e) => Console.WriteLine("KeyUp {0} shift {1}", e.keyCode, e.shift);
            toggle.KeyPressEvent += (s, e) =>
            {
                Console.WriteLine("KeyPress '{0}', made upper case", (char)e.keyAscii);
                // Writing the field is how a handler answers the control: 'a' (97) becomes 'A'
                // (65), and that is the value KeyPress hands back through its ref argument.
                e.keyAscii = (short)char.ToUpper((char)e.keyAscii);
            };

            AxToggleEventMulticaster control = new AxToggleEventMulticaster(toggle);
            control.Click();
            control.DblClick();
            control.MouseDown(1, 0, 10, 20);
            control.MouseMove(1, 0, 15, 25);
            control.MouseUp(1, 0, 20, 30);
            // Keys.A is 65. Both values go in by ref below, so they have to be variables rather
            // than constants.
            short key = (short)Keys.A, ascii = (short)'a';
            control.KeyDown(ref key, 1);
            control.KeyPress(ref ascii);
            control.KeyUp(ref key, 1);
            // Only the KeyPress handler changes its value, so this prints key 65 and 'A'.
            Console.WriteLine("The control got back key {0} and '{1}'", key, (char)ascii);
            // Disposing the form also disposes the toggle it contains.
            form.Dispose();
        }
    }
}
