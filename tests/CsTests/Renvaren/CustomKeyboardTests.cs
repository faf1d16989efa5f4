using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Renvaren.Controls.Keyboard;
using Xunit;

namespace CsTests.Renvaren
{
    [Collection("WinForms")]
    public class CustomKeyboardTests
    {
        /// <summary>
        /// The keyboard as a form holds it; Tap presses and releases the mouse at a point, as a
        /// finger on the screen does.
        /// </summary>
        private class TappableKeyboard : CustomKeyboard
        {
            public void Tap(Point p)
            {
                OnMouseDown(new MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0));
                OnMouseUp(new MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0));
            }
        }

        [DllImport("libX11.so.6")] private static extern IntPtr XOpenDisplay(IntPtr name);
        [DllImport("libX11.so.6")] private static extern int XSetInputFocus(IntPtr display, IntPtr window, int revertTo, IntPtr time);
        [DllImport("libX11.so.6")] private static extern int XCloseDisplay(IntPtr display);

        /// <summary>
        /// Gives the form the X input focus, as a window manager does when it activates a window;
        /// the tests' Xvfb runs without one, and Mono's SendKeys types into the active form only.
        /// </summary>
        private static void ActivateAsWindowManager(Form form)
        {
            IntPtr display = XOpenDisplay(IntPtr.Zero);
            XSetInputFocus(display, form.Handle, 2 /* RevertToParent */, IntPtr.Zero);
            XCloseDisplay(display);
            for (int i = 0; i < 10 && Form.ActiveForm != form; i++)
            {
                Application.DoEvents();
                System.Threading.Thread.Sleep(10);
            }
        }

        [Fact]
        public void TappedTextKeyRaisesItsEventsAndTypesIntoTheFocusedControl()
        {
            using (var form = new Form())
            {
                var box = new TextBox { Bounds = new Rectangle(0, 0, 200, 20) };
                var keyboard = new TappableKeyboard { Bounds = new Rectangle(0, 40, 200, 60) };
                var layout = new Layout { Width = 200, Height = 60 };
                var key = new KeyDescriptor { Text = "q", KeyText = "q", KeyValueSource = KeyDescriptor.KeyDataSource.Text, Bounds = new Rectangle(10, 10, 30, 30) };
                layout.KeyDescriptors.Add(key);
                keyboard.KeyboardLayouts.Add(layout);
                string events = "";
                keyboard.KeyboardKeyDown += (s, e) => events += "down " + e.Key.KeyText + ";";
                keyboard.KeyboardKeyUp += (s, e) => events += "up " + e.Key.KeyText + ";";
                string typed = "";
                box.KeyPress += (s, e) => typed += e.KeyChar;
                form.ClientSize = new Size(200, 100);
                form.Controls.Add(box);
                form.Controls.Add(keyboard);
                form.Show();
                ActivateAsWindowManager(form);
                box.Focus();
                keyboard.Refresh();
                Application.DoEvents();

                keyboard.Tap(new Point(20, 20));
                for (int i = 0; i < 20 && box.Text.Length == 0; i++)
                {
                    Application.DoEvents();
                    System.Threading.Thread.Sleep(10);
                }

                Assert.Equal("down q;up q;", events);
                Assert.Equal("q", typed);
                Assert.Equal("q", box.Text);
            }
        }

        [Fact]
        public void SavedLayoutLoadsWithItsFractionalSizesUnderAGermanCulture()
        {
            var keyboard = new CustomKeyboard();
            var layout = new Layout { Width = 200, Height = 60 };
            layout.KeyDescriptors.Add(new KeyDescriptor { Text = "q", KeyText = "q", Font = new Font("Arial", 9.75f), BorderWidth = 1.5f, Bounds = new Rectangle(10, 10, 30, 30) });
            keyboard.KeyboardLayouts.Add(layout);
            var xml = new System.Text.StringBuilder();
            using (var writer = System.Xml.XmlWriter.Create(xml))
                keyboard.SaveXml(writer);
            var culture = System.Threading.Thread.CurrentThread.CurrentCulture;
            System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("de-DE");
            try
            {
                var loaded = new CustomKeyboard();
                loaded.LoadXml(System.Xml.XmlReader.Create(new System.IO.StringReader(xml.ToString())));
                KeyDescriptor key = loaded.KeyboardLayouts[0].KeyDescriptors[0];
                Assert.Equal(9.75f, key.Font.SizeInPoints);
                Assert.Equal(1.5f, key.BorderWidth);
            }
            finally
            {
                System.Threading.Thread.CurrentThread.CurrentCulture = culture;
            }
        }
    }
}
