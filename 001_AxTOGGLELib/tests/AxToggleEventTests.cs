/*
 * xUnit creates a new instance for each test, so every test starts with its own toggle, a
 * multicaster built on it and an empty got list. Handlers record strings in got, and each test
 * compares the whole list, which checks both the order of the calls and the arguments that reach
 * the handlers. The key test also checks the values returned through the ref arguments, both with
 * and without handlers attached.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using Xunit;

namespace AxTOGGLELib.Tests
{
    // The control's part is played here: the callbacks of a multicaster made for an AxToggle on a form.
    public class AxToggleEventTests
    {
        private readonly AxToggle toggle = new AxToggle();
        private readonly AxToggleEventMulticaster control;
        private readonly List<string> got = new List<string>();

        public AxToggleEventTests()
        {
            // The form is not kept; it only gives the toggle a parent.
            new Form().Controls.Add(toggle);
            control = new AxToggleEventMulticaster(toggle);
        }

        [Fact]
        public void ClickAndDblClickReachTheirHandlersFromTheToggle()
        {
            // s == toggle checks that the sender reaching the handler is the toggle itself.
            toggle.ClickEvent += (s, e) => got.Add("Click " + (s == toggle));
            toggle.DblClick += (s, e) => got.Add("DblClick " + (s == toggle));
            control.Click();
            control.DblClick();
            Assert.Equal(new[] { "Click True", "DblClick True" }, got);
        }

        [Fact]
        public void MouseCallbacksReachTheirHandlersWithTheirArguments()
        {
            toggle.MouseDownEvent += (s, e) => got.Add($"Down {e.button} {e.shift} {e.x} {e.y}");
            toggle.MouseMoveEvent += (s, e) => got.Add($"Move {e.button} {e.shift} {e.x} {e.y}");
            toggle.MouseUpEvent += (s, e) => got.Add($"Up {e.button} {e.shift} {e.x} {e.y} {s == toggle}");
            control.MouseDown(1, 2, 3, 4);
            control.MouseMove(2, 1, 30, 40);
            control.MouseUp(4, 0, 300, 400);
            // Each call uses distinct numbers, so a swapped or dropped argument would change the
            // expected strings.
            Assert.Equal(new[] { "Down 1 2 3 4", "Move 2 1 30 40", "Up 4 0 300 400 True" }, got);
        }

        [Fact]
        public void KeysThatHandlersChangeComeBackAndStayWithoutHandlers()
        {
            // The first round runs with no key handlers attached, and the values must come back
            // unchanged.
            short down = 65, up = 66, ascii = 97;
            control.KeyDown(ref down, 1);
            control.KeyUp(ref up, 1);
            control.KeyPress(ref ascii);
            Assert.Equal(new short[] { 65, 66, 97 }, new[] { down, up, ascii });

            // Each handler changes its value by a different amount, so the results show which
            // callback ran: 65+1=66, 66+2=68 and 97-32=65.
            toggle.KeyDownEvent += (s, e) => { got.Add("Down " + e.shift); e.keyCode += 1; };
            toggle.KeyUpEvent += (s, e) => { got.Add("Up " + e.shift); e.keyCode += 2; };
            toggle.KeyPressEvent += (s, e) => e.keyAscii -= 32;
            control.KeyDown(ref down, 1);
            // Passing shift 4 here rather than 1 shows that the KeyUp handler receives its own
            // call's shift.
            control.KeyUp(ref up, 4);
            control.KeyPress(ref ascii);
            Assert.Equal(new short[] { 66, 68, 65 }, new[] { down, up, ascii });
            // The KeyPress handler records nothing, so only two entries are expected.
            Assert.Equal(new[] { "Down 1", "Up 4" }, got);
        }
    }
}
