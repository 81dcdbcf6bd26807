using System;
using System.Collections.Generic;
using System.Windows.Forms;
using AxTOGGLELib;
using Xunit;

namespace AxTOGGLELib.Tests
{
    // The control's part is played here: the callbacks of a multicaster made for an AxToggle on a form.
    public class AxToggleEventTests : IDisposable
    {
        private readonly Form form = new Form();
        private readonly AxToggle toggle = new AxToggle();
        private readonly AxToggleEventMulticaster control;

        public AxToggleEventTests()
        {
            form.Controls.Add(toggle);
            control = new AxToggleEventMulticaster(toggle);
        }

        public void Dispose()
        {
            form.Dispose();
        }

        [Fact]
        public void ClickAndDblClickReachTheirHandlersFromTheToggle()
        {
            var got = new List<string>();
            toggle.ClickEvent += (s, e) => { Assert.Same(toggle, s); got.Add("Click"); };
            toggle.DblClick += (s, e) => { Assert.Same(toggle, s); got.Add("DblClick"); };

            control.Click();
            control.DblClick();

            Assert.Equal(new[] { "Click", "DblClick" }, got);
        }

        [Fact]
        public void MouseCallbacksReachTheirHandlersWithTheirArguments()
        {
            var got = new List<string>();
            toggle.MouseDownEvent += (s, e) => got.Add($"Down {e.button} {e.shift} {e.x} {e.y}");
            toggle.MouseMoveEvent += (s, e) => got.Add($"Move {e.button} {e.shift} {e.x} {e.y}");
            toggle.MouseUpEvent += (s, e) => { Assert.Same(toggle, s); got.Add($"Up {e.button} {e.shift} {e.x} {e.y}"); };

            control.MouseDown(1, 2, 3, 4);
            control.MouseMove(2, 1, 30, 40);
            control.MouseUp(4, 0, 300, 400);

            Assert.Equal(new[] { "Down 1 2 3 4", "Move 2 1 30 40", "Up 4 0 300 400" }, got);
        }

        [Fact]
        public void KeyCallbacksReturnTheKeysThatHandlersChangeAndKeepThemWithoutHandlers()
        {
            short keyDown = 65, keyUp = 66, keyAscii = 97;
            control.KeyDown(ref keyDown, 1);
            control.KeyUp(ref keyUp, 1);
            control.KeyPress(ref keyAscii);
            Assert.Equal(new short[] { 65, 66, 97 }, new[] { keyDown, keyUp, keyAscii });

            var shifts = new List<short>();
            toggle.KeyDownEvent += (s, e) => { shifts.Add(e.shift); e.keyCode += 1; };
            toggle.KeyUpEvent += (s, e) => { shifts.Add(e.shift); e.keyCode += 2; };
            toggle.KeyPressEvent += (s, e) => e.keyAscii -= 32;

            control.KeyDown(ref keyDown, 1);
            control.KeyUp(ref keyUp, 4);
            control.KeyPress(ref keyAscii);

            Assert.Equal(new short[] { 66, 68, 65 }, new[] { keyDown, keyUp, keyAscii });
            Assert.Equal(new short[] { 1, 4 }, shifts);
        }
    }
}
