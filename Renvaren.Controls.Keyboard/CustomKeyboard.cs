/*
 * Draws an on-screen keyboard from a collection of layouts and turns taps on its keys into
 * keystrokes for whichever window has focus. A mouse press is routed to the active layout, which
 * returns the key hit. The key is added to _changedKeys and the control repaints, and on release
 * its text goes out through SendKeys or its key code goes out as window messages through GetFocus
 * and SendMessage. _changedKeys drives partial repaints: when it is empty the whole control is
 * redrawn, otherwise only the listed key rectangles. Layouts and properties load from XML into the
 * Keyboard collection through CustKeybConversion, whose instance exists only while
 * ReadCustomKeyboard runs. Several settings sit in static members of Layout and KeyDescriptor, so
 * all instances of the control share them.
 */
using System.Drawing;

namespace Renvaren.Controls.Keyboard
{
    using System;
    using System.ComponentModel;
    using System.ComponentModel.Design;
    using System.Runtime.InteropServices;
    using System.Collections.Generic;
    using System.Windows.Forms;
    using System.Xml;
    using System.Reflection;

    using Renvaren.Controls.Keyboard.Design;
    using System.ComponentModel.Design.Serialization;

    /// <summary>
    /// Represents a Renvaren CustomKeyboard control.
    /// </summary>
    [Description("Renvaren CustomKeyboard")]
    [Designer(typeof(CustomKeyboardDesigner))]
    public class CustomKeyboard : System.Windows.Forms.UserControl, IParentControl
    {
        /// <summary>
        /// Raised from OnMouseDown for an enabled key hit on the active layout; nothing after the
        /// event reads Handled, so it only notifies.
        /// </summary>
        public event KeyPressedEventHandler KeyboardKeyDown;
        /// <summary>
        /// Raised on release, before any keystroke is sent; a handler that sets Handled stops the
        /// text or key code from reaching the focused window.
        /// </summary>
        public event KeyPressedEventHandler KeyboardKeyUp;

        // Executes when Key was pressed
        private void OnKeyboardKeyDown(KeyPressedEventArgs e)
        {
            // Copying to a local is not done, so a handler removed between the test and the call
            // could leave the field null; for the single-threaded UI use here the check simply
            // skips raising with no subscribers.
            if (this.KeyboardKeyDown != null)
                this.KeyboardKeyDown(this, e);
        }

        // Executes when Key was released
        private void OnKeyboardKeyUp(KeyPressedEventArgs e)
        {
            if (this.KeyboardKeyUp != null)
                this.KeyboardKeyUp(this, e);
        }

        #region Control.Serializer methods for StretchImage property
        /// <summary>Used to preserve the image stretch settings between design IDE and runtime.</summary>
        [Category("Appearance")]
        [DefaultValue(false)]
        [Description("Gets or sets whether to stretch the skin image.")]
        public bool StretchImage
        {
            // Layout.m_StretchImage is static, so this value is shared by every CustomKeyboard and
            // every Layout, not kept per control.
            get { return Renvaren.Controls.Keyboard.Layout.m_StretchImage; }
            set
            {
                if (Renvaren.Controls.Keyboard.Layout.m_StretchImage != value)
                {
                    Renvaren.Controls.Keyboard.Layout.m_StretchImage = value;
                    // Only a real change repaints; setting the same value twice does nothing.
                    this.Invalidate();
                }
            }
        }
        /// <summary>
        /// Serializes only when true, matching DefaultValue(false).
        /// </summary>
        protected virtual bool ShouldSerializeStretchImage()
        {
            return Renvaren.Controls.Keyboard.Layout.m_StretchImage;
        }
        #endregion
        #region Control.Serializer methods for IsVgaDevice property
        ///<summary>Enables or disables the IsVgaDevice property which will cause automatic control re-draw.</summary>
        [Browsable(true)]
        [Category("Appearance")]
        [DefaultValue(false)]
        [Description("Specifies the target device type.")]
        public bool IsVgaDevice
        {
            get
            {
                // Any offset other than 1 counts as VGA, though the setter only ever writes 1 or
                // 2.
                if (KeyDescriptor.m_VgaOffset != 1)
                    return true;
                return false;
            }
            set
            {
                // The offset is static on KeyDescriptor, so switching it here changes key geometry
                // for every keyboard instance; no Invalidate follows, so the change shows on the
                // next repaint.
                if (value)
                    KeyDescriptor.m_VgaOffset = 2;
                else
                    KeyDescriptor.m_VgaOffset = 1;
            }
        }
        /// <summary>Used to preserve the visibility settings between design IDE and runtime</summary>
        protected virtual bool ShouldSerializeIsVgaDevice()
        {
            // Serialized only when the shared offset is not 1, the non-VGA default.
            if (KeyDescriptor.m_VgaOffset == 1)
                return false;
            return true;
        }
        #endregion
        #region Control.Serializer methods for AutoCorrectForVgaDevice property
        /// <summary>
        /// Defaults to true, so ScaleControl records scale factors unless a user turns this off.
        /// </summary>
        private bool m_AutoCorrectForVgaDevice = true;
        /// <summary>
        /// Auto adjusts the keyboard dimensions for VGA devices
        /// </summary>
        [Browsable(true)]
        [DefaultValue(true)]
        [Category("Appearance")]
        [Description("Enables or disables the autocorrection for VGA devices.")]
        public bool AutoCorrectForVgaDevice
        {
            get { return m_AutoCorrectForVgaDevice; }
            set
            {
                m_AutoCorrectForVgaDevice = value;

                // Turning the option on re-detects the device from the control's own DPI; turning
                // it off forces plain geometry by resetting both the offset and the scale factor.
                if (m_AutoCorrectForVgaDevice)
                {
                    System.Drawing.Graphics graph = this.CreateGraphics();
                    // 192 DPI is twice the 96 DPI baseline set in InitializeComponent; exactly 192
                    // gives offset 2, any other DPI, such as 96 or 144, gives offset 1.
                    KeyDescriptor.m_VgaOffset = graph.DpiX == 192f ? 2 : 1;
                    // The Graphics from CreateGraphics is disposed right away because it was made
                    // only to read DpiX.
                    graph.Dispose();
                }
                else
                {
                    KeyDescriptor.m_VgaOffset = 1;
                    // A 1×1 factor cancels any factor previously stored by ScaleControl.
                    KeyDescriptor.m_ScaleFactor = new System.Drawing.SizeF(1F, 1F);
                }
            }
        }
        /// <summary>Used to preserve the visibility settings between design IDE and runtime</summary>
        protected virtual bool ShouldSerializeAutoCorrectForVgaDevice()
        {
            // Serialized only when false, because true is the DefaultValue.
            return !m_AutoCorrectForVgaDevice;
        }
        #endregion
        #region Control.Serializer methods for KeyboardLayouts property
        /// <summary>
        /// The collection of layouts; ActiveLayoutIndex selects which one is drawn and hit-tested.
        /// It is released and set to null in Dispose.
        /// </summary>
        private Keyboard m_Keyboard = new Keyboard();
        /// <summary>
        /// Content visibility makes the designer serialize the layouts inside the collection
        /// instead of assigning a new collection object.
        /// </summary>
        [Browsable(true)]
        [Category("Keyboard")]
        [Description("Keyboard collection associated with the control.")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [Editor(typeof(Design.LayoutCollectionEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public Keyboard KeyboardLayouts { get { return m_Keyboard; } set { m_Keyboard = value; } }
        protected virtual bool ShouldSerializeKeyboardLayouts()
        {
            // A null or empty collection writes nothing.
            if (m_Keyboard == null || m_Keyboard.Count == 0) return false;
            else return true;
        }
        #endregion
        #region Debugging information
        /// <summary>
        /// Gets or sets DebugMode value.
        /// In debug mode the control shows the pixmap on skin.
        /// This means that pixmaps are transparent and you see the whole skin.
        /// </summary>
        [Browsable(true)]
        [Category("Debug")]
        [Description("In debug mode control shows the keys on skin.")]
        public bool DebugMode
        {
            get
            {
                // Layout.DebugMode is static, so toggling it affects every keyboard; the setter
                // repaints only this control.
                return Renvaren.Controls.Keyboard.Layout.DebugMode;
            }
            set
            {
                Renvaren.Controls.Keyboard.Layout.DebugMode = value;
                this.Invalidate();
            }
        }
        #endregion
        #region Active layout index property
        /// <summary>
        /// Index into m_Keyboard of the layout shown; not range-checked, and readers treat an
        /// out-of-range value as no layout.
        /// </summary>
        private int m_activeLayout;
        /// <summary>
        /// Gets or sets  ActiveLayoutIndex value.
        /// This property indicates the layout which is displayed at the moment.
        /// According to the index value in layout collection drawn corresponding layout occurs.
        /// </summary>
        [Browsable(true)]
        [Category("Keyboard")]
        [Description("The active Layout's index.")]
        public int ActiveLayoutIndex
        {
            // Any int is accepted, including negative or too-large values; ResizeRequired and
            // DrawKeyboard then leave the size alone and paint only the background.
            get { return m_activeLayout; }
            set
            {
                if (m_activeLayout != value)
                {
                    // The pending key list belongs to the old layout, so it is emptied to force a
                    // full repaint of the new one.
                    _changedKeys.Clear();
                    m_activeLayout = value;
                    // Resizing comes before Invalidate so the repaint uses the new layout's width
                    // and height.
                    this.ResizeRequired();
                    this.Invalidate();
                }
            }
        }
        #endregion
        #region Size and zero layout
        /// <summary>
        /// Hides Control.Size with new, so the write-through to the layout happens only when the
        /// property is reached through a CustomKeyboard-typed reference, such as the designer's
        /// property grid, and not through a Control reference.
        /// </summary>
        public new System.Drawing.Size Size
        {

            set
            {
                base.Size = value;
                // With a valid active layout, setting Size to 300×150 stores 300 and 150 into that
                // layout, so a later ResizeRequired keeps the new size; with no layouts only the
                // control changes.
                if (m_Keyboard != null && m_Keyboard.Count > 0 && m_activeLayout >= 0 && m_activeLayout < m_Keyboard.Count)
                {
                    if (m_Keyboard[m_activeLayout].Width != value.Width)
                        m_Keyboard[m_activeLayout].Width = value.Width;
                    if (m_Keyboard[m_activeLayout].Height != value.Height)
                        m_Keyboard[m_activeLayout].Height = value.Height;
                }
            }
            get
            {
                return base.Size;
            }
        }
        #endregion

        #region Win32 Dll Imports
        /// <summary>
        /// Two sets of imports exist because Windows CE exports these functions from coredll.dll
        /// and desktop Windows from user32.dll; the SendMessage and GetFocus wrappers below pick
        /// one at run time.
        /// </summary>
        [DllImport("user32.dll", EntryPoint = "SetFocus")]
        private static extern IntPtr SetFocus(IntPtr hWnd);

        [DllImport("coredll.dll", EntryPoint = "SendMessage")]
        private static extern int SendMessageCE(IntPtr hwnd, uint msg, uint wParam, uint lParam);
        // Overloaded methods for using in our Compact Framework Version
        [DllImport("coredll.dll", EntryPoint = "SendMessage")]
        private static extern IntPtr SendMessageCE2(IntPtr hWnd, uint Msg, IntPtr wParam, IntPtr lParam);

        [DllImport("user32.dll", EntryPoint = "SendMessage")]
        private static extern int SendMessageWin(IntPtr hWnd, uint Msg, uint wParam, uint lParam);
        [DllImport("user32.dll", EntryPoint = "SendMessage")]
        private static extern int SendMessageWin2(IntPtr hWnd, uint Msg, Int32 wParam, Int32 lParam);

        [DllImport("coredll.dll", EntryPoint = "GetFocus")]
        private static extern IntPtr GetFocusCE();

        [DllImport("user32.dll", EntryPoint = "GetFocus")]
        private static extern IntPtr GetFocusWin();
        #endregion

        #region Construcor and Dispose Method
        /// <summary>
        /// Builds an empty keyboard; layouts arrive later from the designer or LoadXml.
        /// </summary>
        public CustomKeyboard()
        {
            InitializeComponent();
            // Takes a reference on the shared back-buffer manager; Dispose releases it.
            Renvaren.Drawing.BackBufferManager.AddRef(); // smartdrawing did not work with this
            // Not selectable and no tab stop, so tapping the keyboard leaves focus on another
            // control, the window that GetFocus returns in the send methods.
            SetStyle(ControlStyles.Selectable, false);
            this._changedKeys = new List<KeyDescriptor>();
            m_activeLayout = 0;
            // ResizeRequired below returns early because m_Keyboard is still empty, so this width
            // stays until a layout is loaded or selected.
            this.Width = 240;

            //switch target detection from whitedach to vga
            KeyDescriptor.m_VgaOffset = Renvaren.Drawing.GraphicsEx.CurrentDpi.Width == 192 ? 2 : 1;
            // Sets the shared VGA offset from the current screen DPI: 192 gives 2, any other value
            // gives 1.
            this.TabStop = false;
            // Handlers are wired only after this, so the layout events cannot fire while
            // construction is still in progress.
            this.ResizeRequired();

            // add event handlers
            this.EnableKeyboardEventHandlers();
        }
        // Dispose() calls Dispose(true)
        //dispose handlers
        protected override void Dispose(bool disposing)
        {
            // The keyboard, cached drawing objects and designer components are released only on an
            // explicit Dispose, not from a finalizer.
            if (disposing)
            {
                if (m_Keyboard != null)
                {
                    // Unsubscribing before disposing the keyboard stops its events from calling
                    // back into this control while it tears down.
                    this.DisableKeyboardEventHandlers();
                    m_Keyboard.Dispose();
                    m_Keyboard = null;
                }
                // The pen, brush and pixel bitmap are static and shared by all instances; after
                // one control disposes them, the next call to GetPen, GetBrush or DrawPixel
                // creates new ones.
                if (CustomKeyboard._cachedPen != null)
                {
                    CustomKeyboard._cachedPen.Dispose();
                    CustomKeyboard._cachedPen = null;
                }
                if (CustomKeyboard._cachedBrush != null)
                {
                    CustomKeyboard._cachedBrush.Dispose();
                    CustomKeyboard._cachedBrush = null;
                }
                if (CustomKeyboard._fakePixel != null)
                {
                    CustomKeyboard._fakePixel.Dispose();
                    CustomKeyboard._fakePixel = null;
                }

                if (components != null)
                {
                    components.Dispose();
                }

            }
            // Runs for both disposing values, pairing the AddRef made in the constructor.
            Renvaren.Drawing.BackBufferManager.Release();
            base.Dispose(disposing);
        }
        #endregion
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components;

        /// <summary>
        /// Keys whose rectangles need repainting; empty means the whole control is redrawn. OnPaint
        /// clears it after each draw, and layout changes clear it to force a full redraw.
        /// </summary>
        private System.Collections.Generic.List<KeyDescriptor> _changedKeys;

        // This method is required for Windows Forms designer support.
        // Do not change the method contents inside the source code editor. The Forms designer might
        // not be able to load this method if it was changed manually.
        private void InitializeComponent()
        {
            this.SuspendLayout();
            // 
            // KeyboardControl
            //
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.Name = "KeyboardControl";
            this.Size = new System.Drawing.Size(252, 119);
            this.ResumeLayout(false);

        }

        #region Pens and brushes for drawing on control

        /// <summary>
        /// Returns one shared pen recoloured on each call, so callers must finish with it before
        /// the next call and must not dispose it.
        /// </summary>
        internal static System.Drawing.Pen GetPen(System.Drawing.Color c)
        {
            if (CustomKeyboard._cachedPen == null)
            {
                CustomKeyboard._cachedPen = new System.Drawing.Pen(c);
            }
            else
            {
                CustomKeyboard._cachedPen.Color = c;
            }
            return CustomKeyboard._cachedPen;
        }
        /// <summary>
        /// Same sharing rule as GetPen: a single SolidBrush whose colour is overwritten on every
        /// request.
        /// </summary>
        internal static System.Drawing.Brush GetBrush(System.Drawing.Color c)
        {
            if (CustomKeyboard._cachedBrush == null)
            {
                CustomKeyboard._cachedBrush = new System.Drawing.SolidBrush(c);
            }
            else
            {
                ((System.Drawing.SolidBrush)CustomKeyboard._cachedBrush).Color = c;
            }
            return CustomKeyboard._cachedBrush;
        }
        /// <summary>
        /// Graphics has no method to set one pixel, so the colour is written into a cached 1×1
        /// bitmap, which is then drawn at (x, y).
        /// </summary>
        internal static void DrawPixel(System.Drawing.Graphics gr, System.Drawing.Color c, int x, int y)
        {
            if (CustomKeyboard._fakePixel == null)
            {
                CustomKeyboard._fakePixel = new System.Drawing.Bitmap(1, 1);
            }
            CustomKeyboard._fakePixel.SetPixel(0, 0, c);
            gr.DrawImage(CustomKeyboard._fakePixel, x, y);
        }
        /// <summary>
        /// Static caches shared across all keyboard instances and released in Dispose.
        /// </summary>
        internal static System.Drawing.Pen _cachedPen = null;
        internal static System.Drawing.Brush _cachedBrush = null;
        internal static System.Drawing.Bitmap _fakePixel = null;
        #endregion
        #region Adding event handlers

        //for custom key handlers which provides messages
        public void ForceRefresh()
        {
            // Emptying the key list first makes the following paint a full redraw rather than a
            // partial one.
            this._changedKeys.Clear();
            this.Refresh();
        }
        /// <summary>
        /// Must run again whenever m_Keyboard is replaced, since the handlers and parent link
        /// belong to one collection instance.
        /// </summary>
        private void EnableKeyboardEventHandlers()
        {
            if (m_Keyboard == null)
                return;
            // Gives the collection its parent control before any events are wired.
            this.m_Keyboard.m_Parent = this;
            this.m_Keyboard.RefreshRequired += new EventHandler(this.Keyboard_RefreshRequired);
            this.m_Keyboard.ResizeRequired += new EventHandler(this.Keyboard_ResizeRequired);
            this.m_Keyboard.RefreshKeyRequired += new RefreshKeyRequiredEventHandler(this.Keyboard_RefreshKeyRequired);
        }
        private void DisableKeyboardEventHandlers()
        {
            if (m_Keyboard == null)
                return;

            // A new delegate for the same target and method removes the one added earlier, because
            // delegate equality compares target and method.
            this.m_Keyboard.RefreshRequired -= new EventHandler(this.Keyboard_RefreshRequired);
            this.m_Keyboard.ResizeRequired -= new EventHandler(this.Keyboard_ResizeRequired);
            this.m_Keyboard.RefreshKeyRequired -= new RefreshKeyRequiredEventHandler(this.Keyboard_RefreshKeyRequired);
        }
        /// <summary>
        /// Each change the collection reports leads to a full synchronous repaint through Refresh.
        /// </summary>
        private void Keyboard_RefreshRequired(object sender, EventArgs e)
        {
            this._changedKeys.Clear();
            this.Refresh();
        }
        private void Keyboard_RefreshKeyRequired(object sender, KeyDescriptorEventArgs e)
        {
            // The event carries a single key, but the pending list is cleared, so the whole
            // keyboard is redrawn, not only that key.
            this._changedKeys.Clear();
            this.Refresh();
        }
        private void Keyboard_ResizeRequired(object sender, EventArgs e)
        {
            this.ResizeRequired();
        }
        private void ResizeRequired()
        {
            // An empty keyboard or an out-of-range index leaves the size unchanged. This happens
            // when it is called from the constructor before any layouts are loaded, and after
            // Dispose, which releases the layouts (m_Keyboard is null then).
            if (this.m_Keyboard == null || this.ActiveLayoutIndex >= this.m_Keyboard.Count || this.ActiveLayoutIndex < 0)
                return;
            // The control takes the exact pixel size stored in the active layout.
            Layout lay = this.m_Keyboard[this.ActiveLayoutIndex];
            // Width and Height are set within one suspended layout pass so child layout runs once,
            // on ResumeLayout.
            this.SuspendLayout();
            this.Width = lay.Width;
            this.Height = lay.Height;
            this.ResumeLayout();
        }
        #endregion

        #region Public Methods

        public void HideSipKeyboard(System.Windows.Forms.Form aParent)
        {
            return;
        }
        public void ShowSipKeyboard(System.Windows.Forms.Form aParent)
        {
            return;
        }

        /// <summary>
        /// Wraps a non-null key in event arguments and raises KeyboardKeyDown; a null key raises
        /// nothing.
        /// </summary>
        private void Keyboard_KeyDown(KeyDescriptor aKey)
        {
            if (aKey == null)
                return;
            KeyPressedEventArgs e = new KeyPressedEventArgs(aKey);
            this.Keyboard_KeyDown(e);
        }
        private void Keyboard_KeyDown(KeyPressedEventArgs e)
        {
            this.OnKeyboardKeyDown(e);
            if (e.Handled == true)
                return;
        }
        /// <summary>
        /// Null keys are ignored, so a release outside any key sends nothing.
        /// </summary>
        private void Keyboard_KeyUp(KeyDescriptor aKey)
        {
            if (aKey == null)
                return;
            KeyPressedEventArgs e = new KeyPressedEventArgs(aKey);
            this.Keyboard_KeyUp(e);
        }
        private void Keyboard_KeyUp(KeyPressedEventArgs e)
        {
            // Key data is read before handlers run, so a handler that changes the key cannot
            // change what is sent for this release.
            KeyDescriptor.KeyDataSource type = e.Key.KeyValueSource;
            string text = e.Key.KeyText;
            uint[] val = e.Key.Value;
            Keys keys = e.Key.Keys;
            this.OnKeyboardKeyUp(e);
            if (e.Handled == true)
                return;
            // Keys whose value source is KeyText type their text; every other source sends the
            // Keys value as a key down followed by a key up.
            if (type == KeyDescriptor.KeyDataSource.KeyText)
            {
                // SendKeys.Send treats + ^ % ~ ( ) { } as modifiers or groups, so KeyText
                // is wrapped in braces character by character to be typed literally.
                SendKeys(EscapeSendKeysText(e.Key.KeyText));
                return;
            }
            else
            {
                // Down and up are sent back to back, so the target sees one full keystroke for
                // each release.
                this.SendKeyDownToParent(keys);
                this.SendKeyUpToParent(keys);
            }
        }
        /// <summary>
        /// Returns null for null; otherwise each special character is wrapped, so "a+b" becomes
        /// "a{+}b" and "(x)" becomes "{(}x{)}".
        /// </summary>
        private static string EscapeSendKeysText(string aText)
        {
            if (aText == null)
                return aText;
            System.Text.StringBuilder sb = new System.Text.StringBuilder(aText.Length);
            foreach (char c in aText)
            {
                if ("+^%~(){}[]".IndexOf(c) >= 0)
                    sb.Append('{').Append(c).Append('}');
                else
                    sb.Append(c);
            }
            return sb.ToString();
        }
        #endregion

        #region Event handlers
        /// <summary>
        /// Left empty because DrawKeyboard clears or fills the background itself; erasing here as
        /// well would paint the area twice.
        /// </summary>
        protected override void OnPaintBackground(System.Windows.Forms.PaintEventArgs e)
        {
        }
        protected override void OnPaint(System.Windows.Forms.PaintEventArgs e)
        {
            // Drawing goes to the shared back buffer when one exists and is then copied to the
            // screen in one DrawImage; without it, drawing goes straight to the paint Graphics.
            Renvaren.Drawing.BackBuffer bkg = Renvaren.Drawing.BackBufferManager.GetBackBuffer("BackBuffer");
            this.DrawKeyboard(bkg != null ? bkg.GetGraphics(this) : e.Graphics, this.ClientRectangle, this._changedKeys);
            // Cleared after each paint, so the next invalidation with no tracked keys draws the
            // whole keyboard.
            this._changedKeys.Clear();
            // Mouse presses are ignored until this flag is set by the first paint.
            if (m_FirstPaint == false)
                m_FirstPaint = true;
            if (bkg != null)
                e.Graphics.DrawImage(bkg.GetImage(this), 0, 0);
            base.OnPaint(e);
        }
        public override bool Focused
        {
            get
            {
                return base.Focused;
            }
        }
        /// <summary>
        /// base.OnGotFocus is not called, so subscribers to GotFocus on this control are not
        /// notified.
        /// </summary>
        protected override void OnGotFocus(EventArgs e)
        {

        }
        private bool m_FirstPaint = false;
        /// <summary>
        /// Full or partial redraw chosen by changedKeys: with none, the whole surface is cleared to
        /// BackColor; with keys, only their Bounds are filled, and the layout then draws with the
        /// same list.
        /// </summary>
        private void DrawKeyboard(System.Drawing.Graphics gr, System.Drawing.Rectangle aRect, System.Collections.Generic.List<KeyDescriptor> changedKeys)
        {
            if (m_Keyboard != null)
            {
                if (changedKeys.Count == 0)
                {
                    gr.Clear(this.BackColor);
                }
                else
                {
                    // The shared cached brush is recoloured to BackColor here.
                    Brush br = GetBrush(this.BackColor);
                    int size = changedKeys.Count;
                    for (int i = 0; i < size; i++)
                    {
                        gr.FillRectangle(br, changedKeys[i].Bounds);
                    }
                }

                // A missing or out-of-range layout leaves only the cleared background.
                if (m_activeLayout >= 0 && m_activeLayout < m_Keyboard.Count && m_Keyboard[m_activeLayout] != null)
                    m_Keyboard[m_activeLayout].Draw(gr, aRect, changedKeys);
            }
            else
                gr.Clear(this.BackColor);
        }
        /// <summary>
        /// Hit-tests a press against the active layout, marks the key for repaint, raises
        /// KeyboardKeyDown and then raises the control's MouseDown handlers.
        /// </summary>
        protected override void OnMouseDown(System.Windows.Forms.MouseEventArgs e)
        {
            if (m_FirstPaint == false)
                return;
            // Capturing the mouse makes the matching MouseUp arrive here even if the pointer
            // leaves the control first.
            this.Capture = true;
            KeyDescriptor key = null;
            if (m_activeLayout >= 0 && m_activeLayout < m_Keyboard.Count)
            {
                Layout lay = m_Keyboard[m_activeLayout];
                if (lay != null)
                    key = lay.OnMouseDown(e);
            }
            // Stores the layout the key came from, or -1 when no key was hit, so OnMouseUp asks
            // that same layout even if a KeyboardKeyDown handler switches layouts.
            m_mouseDownLayout = (key != null ? m_activeLayout : -1);
            if (key != null && key.Enabled)
            {
                // Contains prevents the same key being listed twice when it is pressed again
                // before a repaint.
                if (!this._changedKeys.Contains(key))
                    this._changedKeys.Add(key);
                this.Keyboard_KeyDown(key);
                this.Invalidate(key.Bounds);
            }

            // Looks up Control's private static key for the MouseDown event through reflection and
            // invokes the handlers stored in Events under that key; base.OnMouseDown is called
            // only when that field cannot be found.
            FieldInfo evMouseDown = typeof(Control).GetField("EventMouseDown", BindingFlags.NonPublic | BindingFlags.Static);

            if (evMouseDown != null)
            {
                object oMouseDown = evMouseDown.GetValue(null);
                MouseEventHandler h1 = (MouseEventHandler)Events[oMouseDown];
                if (h1 != null)
                    h1(this, e);
            }
            else
                base.OnMouseDown(e);
        }
        int m_mouseDownLayout = -1;

        protected override void OnMouseUp(System.Windows.Forms.MouseEventArgs e)
        {
            KeyDescriptor key = null;
            // -1 from a press that missed every key fails this range check, so the release sends
            // nothing.
            if (m_mouseDownLayout >= 0 && m_mouseDownLayout < m_Keyboard.Count)
            {
                Layout lay = m_Keyboard[m_mouseDownLayout];
                if (lay != null)
                    key = lay.OnMouseUp(e);
            }

            if (key != null && key.Enabled)
            {
                // When a handler switched layouts between press and release, the key belongs to a
                // layout no longer drawn, so it is not queued for partial repaint. For example, a
                // press on layout 0 followed by a switch to layout 1 leaves m_mouseDownLayout at 0
                // and skips the add.
                if (!this._changedKeys.Contains(key) && this.m_activeLayout == m_mouseDownLayout)
                    this._changedKeys.Add(key);
                // A key up is sent only if the layout reported the key as pressed; the flag is
                // then reset so a second release cannot send it again.
                if (key.Pressed)
                    this.Keyboard_KeyUp(key);
                key.Pressed = false;
                // When a handler has hidden the control, the pending list is emptied so the next
                // paint after it is shown again is a full redraw.
                if (!this.Visible)
                    this._changedKeys.Clear();
                this.Invalidate(key.Bounds);
            }
            base.OnMouseUp(e);
            // Capture is released after base.OnMouseUp so MouseUp handlers still run while the
            // mouse is captured.
            this.Capture = false;
        }

        #endregion

        #region Send keys to parent container
        private void SendKeyDownToParent(uint[] aLetter)
        {
            // On Windows CE the values go through SendMyKeys; elsewhere each value is sent as
            // WM_KEYDOWN and WM_CHAR to the focused window, in array order.
            if (Environment.OSVersion.Platform == PlatformID.WinCE)
            {
                SendMyKeys.SendCharUint(aLetter, true);
            }
            else
            {
                IntPtr wHnd = GetFocus();
                for (int i = 0; i < aLetter.Length; i++)
                {
                    SendMessage(wHnd, WM_KEYDOWN, aLetter[i], 0);
                    SendMessage(wHnd, WM_CHAR, aLetter[i], 0);
                }
            }
        }
        private void SendKeyDownToParent(System.Windows.Forms.Keys aKeyCode)
        {
            IntPtr wHnd = CustomKeyboard.GetFocus();
            KeyEventArgs e = new KeyEventArgs(aKeyCode);

            // KeyEventArgs.KeyValue keeps only the key-code bits, so Keys.A | Keys.Shift gives 65
            // here.
            uint key = (uint)(e.KeyValue);
            char ch = (char)(e.KeyValue);
            SendMessage(wHnd, CustomKeyboard.WM_KEYDOWN, key, 0);
            // Codes 65 to 90 are the letter keys A to Z. Without the Shift bit, the WM_CHAR value
            // becomes lower case: Keys.A sends WM_KEYDOWN 65 then WM_CHAR 97 ('a'), while Keys.A |
            // Keys.Shift sends WM_CHAR 65 ('A').
            if (ch >= 65 && ch <= 90 && ((aKeyCode & Keys.Shift) == 0))
                key = ch.ToString().ToLower()[0];

            // No WM_CHAR is sent for codes listed in FunctionKeys.m_FunctionKeys; the comparison
            // uses the full value with modifier bits, so Keys.F1 alone matches an F1 entry but F1
            // with Shift would only match an entry holding that combined value.
            if (this.KeyPressFilter((uint)aKeyCode) == true)
                SendMessage(wHnd, WM_CHAR, key, 0);
        }
        private void SendKeyUpToParent(uint[] aLetter)
        {
            if (Environment.OSVersion.Platform == PlatformID.WinCE)
            {
                SendMyKeys.SendCharUint(aLetter, false);
            }
            else
            {
                // Only WM_KEYUP is sent on release; the character was already delivered with the
                // key down.
                IntPtr wHnd = GetFocus();
                for (int i = 0; i < aLetter.Length; i++)
                {
                    SendMessage(wHnd, WM_KEYUP, aLetter[i], 0);
                }
            }
        }
        private void SendKeyUpToParent(System.Windows.Forms.Keys aKeyCode)
        {
            IntPtr wHnd = GetFocus();
            KeyEventArgs e = new KeyEventArgs(aKeyCode);

            // Modifier bits are dropped through KeyValue, so the key up carries only the key code.
            uint key = (uint)(e.KeyValue);
            SendMessage(wHnd, CustomKeyboard.WM_KEYUP, key, 0);
        }

        /// <summary>
        /// Returns false when aLetter equals any entry in FunctionKeys.m_FunctionKeys, true
        /// otherwise, including when that table is empty.
        /// </summary>
        private bool KeyPressFilter(uint aLetter)
        {
            for (int i = 0; i < FunctionKeys.m_FunctionKeys.Length; i++)
            {
                if (FunctionKeys.m_FunctionKeys[i] == aLetter)
                    return false;
            }
            return true;
        }
        #endregion

        #region Win32 Dll Import Methods
        /// <summary>
        /// Routes to the coredll or user32 import by platform, so callers need not know which
        /// system they run on.
        /// </summary>
        internal static int SendMessage(IntPtr hwnd, uint msg, uint wParam, uint lParam)
        {
            if (Environment.OSVersion.Platform == PlatformID.WinCE)
                return SendMessageCE(hwnd, msg, wParam, lParam);
            else
                return SendMessageWin(hwnd, msg, wParam, lParam);
        }
        // Get focus window window handle
        internal static IntPtr GetFocus()
        {
            // Returns the handle of the window with keyboard focus; all keystrokes from this
            // control are addressed to it.
            if (Environment.OSVersion.Platform == PlatformID.WinCE)
                return GetFocusCE();
            else
                return GetFocusWin();
        }

        //keyboard data messages
        public const int WM_KEYDOWN = 0x0100;
        /// <summary>
        /// Standard Win32 keyboard message identifiers used with SendMessage above.
        /// </summary>
        public const int WM_KEYUP = 0x0101;
        public const int WM_CHAR = 0x0102;
        public const int WM_UNICHAR = 0x0109;

        #endregion

        #region Load & Save Keyboard

        #region Work with stream

        /// <summary>
        /// Called with each object created while loading, layouts and key descriptors, and once
        /// with the keyboard before it is cleared.
        /// </summary>
        public delegate void DesignTimeCallback(object o, object o2);
        /// <summary>
        /// Set only for the duration of LoadXml(string, DesignTimeCallback) and reset to null in
        /// its finally block, so the other load overloads run without a callback.
        /// </summary>
        private DesignTimeCallback _designTimeCallback = null;

        /// <summary>
        /// Opens the file, parses it with the callback active and always closes the reader and
        /// clears the callback, even when parsing throws.
        /// </summary>
        public void LoadXml(string location, DesignTimeCallback dtc)
        {
            XmlTextReader textReader = null;
            _designTimeCallback = dtc;
            try
            {
                textReader = new XmlTextReader(location);                // Load the reader with the data file.
                textReader.XmlResolver = null;                           // Do not resolve external entities.
                textReader.WhitespaceHandling = WhitespaceHandling.None; // Ignore whitespace.
                this.LoadXml(textReader);          // Parse the file and display each of the nodes.
            }
            finally
            {
                // Optional wrap-up code you want to execute
                // whether an exception was thrown or not.
                if (textReader != null) textReader.Close();
                textReader = null;
                _designTimeCallback = null;
            }
        }
        /// <summary>
        /// Reads forward until an element named CustomKeyboard, hands it to ReadCustomKeyboard,
        /// then keeps reading, so a second CustomKeyboard element would be loaded again over the
        /// first.
        /// </summary>
        public void LoadXml(XmlReader reader)
        {
            try
            {
                this.SuspendLayout();
                while (reader.Read())
                {
                    string onode = reader.Name;
                    switch (onode)
                    {
                        case "CustomKeyboard":
                            ReadCustomKeyboard(reader);
                            break;
                    }
                }
            }
            finally
            {
                // Runs even after an exception, so the control always leaves suspended layout and
                // repaints in full.
                this._changedKeys.Clear();
                this.ResumeLayout();
                this.Invalidate();
            }
        }
        /// <summary>
        /// Same as the overload with a callback, except no callback is set.
        /// </summary>
        public void LoadXml(string location)
        {
            XmlTextReader textReader = null;
            try
            {
                textReader = new XmlTextReader(location);                // Load the reader with the data file.
                textReader.XmlResolver = null;                           // Do not resolve external entities.
                textReader.WhitespaceHandling = WhitespaceHandling.None; // Ignore whitespace.
                this.LoadXml(textReader);          // Parse the file and display each of the nodes.
            }
            finally
            {
                // Optional wrap-up code you want to execute
                // whether an exception was thrown or not.
                if (textReader != null) textReader.Close();
                textReader = null;
            }
        }

        /// <summary>
        /// Saving is delegated wholly to CustKeybConversion's serializer counterpart, which
        /// receives this control.
        /// </summary>
        public void SaveXml(string fileName)
        {
            CustKeyboardXMLSerializer.SaveXml(fileName, this);
        }
        public void SaveXml(XmlWriter writer)
        {
            CustKeyboardXMLSerializer.SaveXml(writer, this);
        }

        #endregion

        /// <summary>
        /// Created per ReadCustomKeyboard call and nulled in its finally; ReadLayout,
        /// ReadKeyDescriptor and ReadImage use it, so they work only while that method runs.
        /// </summary>
        private CustKeybConversion m_Conversion = null;

        /// <summary>
        /// Applies the element's attributes as properties, then replaces every layout with those
        /// read from child elements; errors on a single attribute or child are swallowed so one bad
        /// entry does not stop the load.
        /// </summary>
        private void ReadCustomKeyboard(XmlReader reader)
        {
            // Gets the control's Site so conversion can work with designer services at design
            // time.
            m_Conversion = new CustKeybConversion(this.Site, _designTimeCallback);
            try
            {
                if (reader.HasAttributes)
                {
                    while (reader.MoveToNextAttribute())
                    {
                        try
                        {
                            // Each attribute is tried separately; an unknown name or bad value
                            // skips just that attribute.
                            m_Conversion.SetProperty(this, reader.Name, reader.Value);
                        }
                        catch { }
                    }
                    // Moves back from the last attribute to the element, so IsEmptyElement below
                    // refers to the element itself.
                    reader.MoveToElement();
                }
                //delete the keyboard
                if (_designTimeCallback != null) _designTimeCallback(this.m_Keyboard, null);
                // Existing layouts are dropped before reading, so a file with no Layout elements
                // leaves the keyboard empty.
                m_Keyboard.Clear();
                if (reader.IsEmptyElement) return;
                while (reader.Read())
                {
                    try
                    {
                        string node = reader.Name;
                        switch (node)
                        {
                            // Text and whitespace nodes have an empty Name and are skipped.
                            case "":
                                break;
                            // The next node named CustomKeyboard is taken as the closing tag and
                            // ends the read.
                            case "CustomKeyboard":
                                return;
                            case "Layout":
                                m_Keyboard.Add(ReadLayout(reader));
                                break;
                            case "Property":
                                m_Conversion.SetProperty(this, reader["Name"], reader["Value"]);
                                break;
                            // Any other element is treated as a property whose name is the element
                            // name and whose value is the element's text.
                            default:
                                m_Conversion.SetProperty(this, reader.Name, reader.ReadString());
                                break;
                        }
                    }
                    catch
                    {
                    }

                }
                this.Update();
            }
            catch
            {
            }
            finally
            {
                this.m_Conversion = null;
            }
        }

        /// <summary>
        /// Decodes the Data attribute into a bitmap and assigns it to the layout property named by
        /// the Name attribute; any failure leaves the layout without that image.
        /// </summary>
        private void ReadImage(Layout aLayout, XmlReader reader)
        {
            try
            {
                if (reader.Name == "Image")
                {
                    System.Drawing.Bitmap im = CustKeybConversion.ImageFromString(reader["Data"]);
                    m_Conversion.SetProperty(aLayout, reader["Name"], im);
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Always returns a Layout: the one being filled, or a new empty one if creation itself
        /// failed. Reading stops at the next node named Layout, which is expected to be its closing
        /// tag.
        /// </summary>
        private Layout ReadLayout(XmlReader reader)
        {
            Layout lay = null;
            try
            {
                string name = reader["Name"];
                lay = new Layout();

                // The callback sees the layout before its name or contents are set.
                if (_designTimeCallback != null)
                    _designTimeCallback(lay, null);
                lay.Name = name;
                // A self-closing Layout element gives a layout with only a name.
                if (reader.IsEmptyElement) return lay;
                while (reader.Read())
                {
                    try
                    {
                        string node = reader.Name;
                        switch (node)
                        {
                            case "":
                                break;
                            case "Layout":
                                return lay;
                            case "KeyDescriptor":
                                // Each child key is read by ReadKeyDescriptor, which leaves the
                                // reader on the key's closing tag.
                                lay.KeyDescriptors.Add(ReadKeyDescriptor(reader));
                                break;
                            case "Image":
                                ReadImage(lay, reader);
                                break;
                            case "Property":
                                m_Conversion.SetProperty(lay, reader["Name"], reader["Value"]);
                                break;
                        }
                    }
                    catch
                    {
                    }

                }
            }
            catch
            {
                // After an error, if the reader is still on an open Layout start tag, it reads
                // ahead to the next node named Layout so later parsing resumes after this element.
                try
                {
                    if (reader.Name == "Layout" && reader.IsStartElement() && !reader.IsEmptyElement)
                        while (reader.Read())
                            if (reader.Name == "Layout")
                                break;
                }
                catch { }
            }
            if (lay != null)
                return lay;
            return new Layout();
        }

        /// <summary>
        /// Builds one key from its Property children and stops at the next node named
        /// KeyDescriptor, its closing tag; a failure returns an empty key instead of null.
        /// </summary>
        private KeyDescriptor ReadKeyDescriptor(XmlReader reader)
        {
            KeyDescriptor key = null;
            try
            {
                //attributs
                string name = reader["Name"];
                key = new KeyDescriptor();
                // The callback runs twice for a non-empty element: once on creation and again at
                // the closing tag, after its properties are set.
                if (_designTimeCallback != null)
                    _designTimeCallback(key, null);
                key.Name = name;

                // A self-closing KeyDescriptor gets only its name.
                if (reader.IsEmptyElement) return key;
                while (reader.Read())
                {
                    try
                    {
                        string node = reader.Name;
                        switch (node)
                        {
                            case "":
                                break;
                            case "KeyDescriptor":
                                {
                                    if (_designTimeCallback != null)
                                        _designTimeCallback(key, null);
                                    return key;
                                }
                            case "Property":
                                m_Conversion.SetProperty(key, reader["Name"], reader["Value"]);
                                break;
                        }
                    }
                    catch
                    {
                    }
                }
            }
            catch
            {
                try
                {
                    // Recovery skips to the next node named KeyDescriptor so the caller's loop
                    // continues after this element.
                    if (reader.Name == "KeyDescriptor" && reader.IsStartElement() && !reader.IsEmptyElement)
                        while (reader.Read())
                            if (reader.Name == "KeyDescriptor")
                                break;
                }
                catch { }
            }
            if (key != null)
                return key;
            return new KeyDescriptor();
        }
        #endregion

        #region Automatic Device Detection

        /// <summary>
        /// WinForms calls this when auto-scaling; with AutoScaleMode.Dpi and a 96 DPI base, a 192
        /// DPI screen gives a factor of 2×2, stored in the static KeyDescriptor.m_ScaleFactor for
        /// all keys.
        /// </summary>
        protected override void ScaleControl(System.Drawing.SizeF factor, BoundsSpecified specified)
        {
            // With auto-correction off the factor is not stored, keeping the 1×1 set by the
            // property setter.
            if (m_AutoCorrectForVgaDevice)
                KeyDescriptor.m_ScaleFactor = factor;
            base.ScaleControl(factor, specified);
        }

        #endregion
        #region Send keys to parent container

        public static void ShiftTurnOn()
        {
            SendMyKeys.ShiftTurnOn();
        }

        public static void ShiftTurnOff()
        {
            SendMyKeys.ShiftTurnOff();
        }

        public static void SendBackspace()
        {
            // {BS} is the SendKeys code for Backspace; it goes to the active window like other
            // SendKeys input.
            System.Windows.Forms.SendKeys.Send("{BS}");
        }

        public static void SendKeys(string aText)
        {
            // Text is passed on unchanged, so callers must escape SendKeys special characters
            // themselves, as Keyboard_KeyUp does through EscapeSendKeysText.
            System.Windows.Forms.SendKeys.Send(aText);
        }

        /// <summary>
        /// Sends CTRL+C key to parent
        /// </summary>
        public static void SendControlC()
        {
            SendMyKeys.SendControlC();
        }
        /// <summary>
        /// Sends CTRL+V key to parent
        /// </summary>
        public static void SendControlV()
        {
            SendMyKeys.SendControlV();
        }
        /// <summary>
        /// Sends CTRL+X key to parent
        /// </summary>
        public static void SendControlX()
        {
            SendMyKeys.SendControlX();
        }

        #endregion
    }
}
