/*
 * Holds a keyboard layout's keys, size and skin settings, paints those keys in one of four styles
 * and hit-tests mouse presses against them. Draw picks a painter from UseSkin. Each painter
 * repaints every key when the changed-key list is empty, or only the listed keys otherwise, and
 * DrawText places each key's text with alignment and escaped line breaks. Setters raise the
 * internal RefreshRequired or ResizeRequired events so the owner can repaint or resize, and key
 * refresh requests from the collection are re-raised as RefreshKeyRequired. DebugMode and
 * m_StretchImage are static, so they apply to every Layout at once.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;
using System.Xml.Serialization;
using System.Drawing.Design;
using System.Drawing.Imaging;

namespace Renvaren.Controls.Keyboard
{
    [TypeConverter(typeof(global::Renvaren.Controls.Keyboard.Design.LayoutTypeConverter))]
    public class Layout: IDisposable
    {
        /// <summary>
        /// Subscribes to the collection created by the field initializer, which runs before this
        /// body, so refresh requests from individual keys reach listeners through
        /// OnRefreshKeyRequired.
        /// </summary>
        public Layout()
        {
            m_KeyDescriptors.RefreshKeyRequired +=new RefreshKeyRequiredEventHandler(KeyDescriptors_RefreshKeyRequired);
        }

        private void KeyDescriptors_RefreshKeyRequired(object sender, KeyDescriptorEventArgs e)
        {
            OnRefreshKeyRequired(e);
        }

        /// <summary>
        /// Re-raised with the layout as sender, so listeners see the Layout rather than the key
        /// collection that asked for the refresh.
        /// </summary>
        internal event RefreshKeyRequiredEventHandler RefreshKeyRequired;
        protected virtual void OnRefreshKeyRequired(KeyDescriptorEventArgs anArgs)
        {
            if (RefreshKeyRequired != null)
                RefreshKeyRequired(this, anArgs);
        }
        /// <summary>
        /// Raised only by Invalidate, which the appearance setters call when a visible setting
        /// changes.
        /// </summary>
        internal event System.EventHandler RefreshRequired;
        protected virtual void OnRefreshRequired()
        {
            if (RefreshRequired != null)
                RefreshRequired(this, global::System.EventArgs.Empty);
        }
        /// <summary>
        /// Raised by the Width and Height setters, and only when the stored unscaled value actually
        /// changes.
        /// </summary>
        internal event System.EventHandler ResizeRequired;
        protected virtual void OnResizeRequired()
        {
            if (ResizeRequired != null)
                ResizeRequired(this, global::System.EventArgs.Empty);
        }

        private string m_Name = "Layout";
        /// <summary>
        /// Width and height are stored unscaled; the getters multiply them by the shared
        /// KeyDescriptor.m_ScaleFactor, while the setters store the value exactly as given.
        /// </summary>
        private global::System.Int32 m_Width = 240;
        private global::System.Int32 m_Height = 100;

        private global::Renvaren.Controls.Keyboard.KeyDescriptorCollection m_KeyDescriptors = new global::Renvaren.Controls.Keyboard.KeyDescriptorCollection();
        /// <summary>
        /// Public field rather than property; it shifts text only for pressed keys, and only in
        /// DisplayTextOnSkin. For example (1,1) moves a pressed key's text one pixel right and
        /// down. ShouldSerializePressedTextOffset returns false for it.
        /// </summary>
        [Browsable(false)]
        [Description("The Text's offset to make a shift effect.")]
        public global::System.Drawing.Point PressedTextOffset = new global::System.Drawing.Point(0, 0);

         
        private global::Renvaren.Controls.Keyboard.IParentControl m_Parent;
        internal global::Renvaren.Controls.Keyboard.IParentControl Parent
        {
            get { return m_Parent; }
            // The same parent reference is pushed into the key collection, so the layout and its
            // collection always refer to one parent after any assignment.
            set 
            { 
                m_Parent = value;
                m_KeyDescriptors.m_Parent = m_Parent;
            }
        }

        /// <summary>
        /// Static, so turning it on affects every Layout. Key outlines, key text and dotted
        /// touch-area borders are then drawn, and the text overlay on skins is suppressed.
        /// </summary>
        internal static bool DebugMode;


        /// <summary>
        /// Images used by DrawWithSkin: m_Skin is the full background, while m_SkinSelected and
        /// m_SkinDisabled supply the areas of pressed and disabled keys, cut out by each key's
        /// bounds.
        /// </summary>
        private System.Drawing.Bitmap m_Skin;
        private System.Drawing.Bitmap m_SkinSelected;
        private System.Drawing.Bitmap m_SkinSelectedStretched;
        private System.Drawing.Bitmap m_SkinDisabled;

        private global::Renvaren.Controls.Keyboard.SkinType m_UseSkin;
        /// <summary>
        /// Static; when true the background skin is scaled into the target rectangle and each key's
        /// source area in a skin image is scaled to match.
        /// </summary>
        internal static bool m_StretchImage;

               

        /// <summary>
        /// Disposes the cached stretched image and every non-null key, then empties the collection.
        /// The Skin, SkinSelected and SkinDisabled bitmaps are not disposed here, so whoever
        /// assigned them keeps ownership.
        /// </summary>
        public void Dispose()
        {
            if (this.m_SkinSelectedStretched != null)
            {
                m_SkinSelectedStretched.Dispose();
                m_SkinSelectedStretched = null;
            }
            if (this.m_KeyDescriptors != null)
            {
                for (int i = 0; i < this.m_KeyDescriptors.Count; i++)
                {
                    KeyDescriptor k = this.m_KeyDescriptors[i];
                    if (k != null)
                    {
                        k.Dispose();
                        k = null;
                    }
                }
                this.m_KeyDescriptors.Clear();
            }
        }

        private bool m_EnableTextOnSkin = false;
        [Category("Appearance")]
        [Description("Enables or disables display Text on skin.")]
        [Browsable(true)]
        public bool EnableTextOnSkin
        {
            get
            {
                return this.m_EnableTextOnSkin;
            }
            // A repaint is requested only for the Skin style, because DisplayTextOnSkin, the only
            // reader of this flag, returns early for every other style.
            set
            {
                if (this.m_EnableTextOnSkin != value)
                {
                    this.m_EnableTextOnSkin = value;
                    if (UseSkin == SkinType.Skin)
                        this.Invalidate();
                }
            }
        }
        /// <summary>
        /// The default is false, so the flag is serialized only when it has been turned on.
        /// </summary>
        protected virtual bool ShouldSerializeEnableTextOnSkin()
        {
 	        return m_EnableTextOnSkin;
        }
        


        [Description("The name of the Layout.")]
        [Category("Data")]
        [Browsable(true)]
        public string Name
        {
            get
            {
                return this.m_Name;
            }
            set
            {
                this.m_Name = value;
            }
        }
        /// <summary>
        /// Skips serialization only for a null or empty name; the default "Layout" is still written
        /// out.
        /// </summary>
        protected virtual bool ShouldSerializeName()
        {
            if (this.m_Name == null || this.m_Name.Length == 0)
            {
                return false;
            }
            return true;
        }

        [Category("Keys")]
        [Description("Gets or sets the list of Key descriptors.")]
        [Editor(typeof(global::Renvaren.Controls.Keyboard.Design.KeyDescriptorCollectionEditor), typeof(UITypeEditor))]
        [Browsable(true)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public global::Renvaren.Controls.Keyboard.KeyDescriptorCollection KeyDescriptors
        {
            get
            {
                return this.m_KeyDescriptors;
            }
            set
            {
                this.m_KeyDescriptors = value;
            }
        }
        /// <summary>
        /// Reports serialization as needed only when the collection exists and holds at least one
        /// key.
        /// </summary>
        protected virtual bool ShouldSerializeKeyList()
        {
            if (this.m_KeyDescriptors == null || this.m_KeyDescriptors.Count == 0)
            {
                return false;
            }
            return true;
        }
        
        [Category("Appearance")]
        [Description("Layout's width.")]
        [Browsable(true)]
        public int Width
        {
            // Example: stored width 240 with a scale factor of 1.5 gives 360; a factor of 0.99
            // gives 237.6, which the int cast truncates to 237.
            get
            {
                return (int) ((float) this.m_Width * KeyDescriptor.m_ScaleFactor.Width);
            }
            set
            {
                // Compares against the unscaled stored value, so assigning the same number raises
                // no resize request.
                if (this.m_Width != value)
                {
                    this.m_Width = value;
                    this.OnResizeRequired();
                }
            }
        }
        /// <summary>
        /// Always serialized, even at the default 240, so a loaded layout keeps its exact size.
        /// </summary>
        protected virtual bool ShouldSerializeWidth()
        {
            return true;
        }

        [Category("Appearance")]
        [Description("Layout's height.")]
        [Browsable(true)]
        public int Height
        {
            get
            {
                return (int) ((float) this.m_Height * KeyDescriptor.m_ScaleFactor.Height);
            }
            set
            {
                if (this.m_Height != value)
                {
                                        this.m_Height = value;
                    this.OnResizeRequired();
                }
            }
        }
        protected virtual bool ShouldSerializeHeight()
        {
            return true;
        }

        protected virtual bool ShouldSerializePressedTextOffset()
        {
            return false;
        }
        
        


        [Category("Skin")]
        [Description("Specifies the default skin.")]
        public global::System.Drawing.Bitmap Skin
        {
            
            get
            {
                return this.m_Skin;
            }
            // Requests a repaint on every assignment, even when the same bitmap is set again.
            set
            {
                this.m_Skin = value;
                this.Invalidate();
            }
        }

        [Category("Skin")]
        [Description("Specifies the selected skin.")]
        public global::System.Drawing.Bitmap SkinSelected
        {
            get
            {
                return this.m_SkinSelected;
            }
            // Any cached stretched copy is disposed so it cannot outlive the new image. Unlike
            // Skin and SkinDisabled, this setter does not call Invalidate, so the change appears
            // on the next repaint.
            set
            {
                this.m_SkinSelected = value;
                
                if (this.m_SkinSelectedStretched != null)
                {
                    this.m_SkinSelectedStretched.Dispose();
                    m_SkinSelectedStretched = null;
                }
            }
        }

        [Category("Skin")]
        [Description("Specifies the disabled skin.")]
        public global::System.Drawing.Bitmap SkinDisabled
        {
            get
            {
                return this.m_SkinDisabled;
            }
            set
            {
                this.m_SkinDisabled = value;
                this.Invalidate();
            }
        }


        [Category("Skin")]
        [Description("Specifies Layout's skin type.")]
        public global::Renvaren.Controls.Keyboard.SkinType UseSkin
        {
            get
            {
                return this.m_UseSkin;
            }
            set
            {
                // Repaints only on an actual change of style, since every style redraws all keys
                // on a full repaint.
                if (this.m_UseSkin != value)
                {

                    this.m_UseSkin = value;
                    this.Invalidate();

                }
            }
        }















        /// <summary>
        /// aRect is the target area, which only the Skin style uses for stretching. An empty
        /// changedKeys means a full repaint, and a non-empty one redraws just those keys.
        /// changedKeys must not be null, because every painter reads its Count. Any SkinType other
        /// than Skin, VistaStyle and Gradient falls through to the plain painter.
        /// </summary>
        internal void Draw(global::System.Drawing.Graphics gr, global::System.Drawing.Rectangle aRect, System.Collections.Generic.List<KeyDescriptor> changedKeys)
        {
            switch (this.m_UseSkin)
            {
                case global::Renvaren.Controls.Keyboard.SkinType.Skin:
                    this.DrawWithSkin(gr, aRect, changedKeys);
                    break;
                case global::Renvaren.Controls.Keyboard.SkinType.VistaStyle:
                    this.DrawVistaStyleSkin(gr, aRect, changedKeys);
                    break;
                case global::Renvaren.Controls.Keyboard.SkinType.Gradient:
                    this.DrawGradientSkin(gr, aRect, changedKeys);
                    break;
                default:
                    this.DrawWithoutSkin(gr, aRect, changedKeys);
                    break;
            }

        }

        /// <summary>
        /// Returns before drawing anything, including the debug overlay, when the layout has no
        /// keys. The full-repaint loop skips null entries, while the changed-key loop passes its
        /// entries on unchecked.
        /// </summary>
        private void DrawGradientSkin(global::System.Drawing.Graphics gr, global::System.Drawing.Rectangle aRect, System.Collections.Generic.List<KeyDescriptor> changedKeys)
        {
            if (this.m_KeyDescriptors == null || this.m_KeyDescriptors.Count == 0)
                return;

            if (changedKeys.Count == 0)
            {
                int num1 = this.m_KeyDescriptors.Count;
                for (int i = 0; i < num1; i++)
                {
                    global::Renvaren.Controls.Keyboard.KeyDescriptor descriptor1 = this.m_KeyDescriptors[i];
                    if (descriptor1 != null)
                    {
                        this.DrawGradientKey(gr, descriptor1);
                    }
                }
            }
            else
            {
                int num2 = changedKeys.Count;
                for (int j = 0; j < num2; j++)
                {
                    this.DrawGradientKey(gr, changedKeys[j]);
                }
            }
            ShowKeysInDebugMode(gr);
        }

        /// <summary>
        /// Draws one key: a gradient or solid fill, a one-pixel border, then the text and debug
        /// touch area.
        /// </summary>
        private void DrawGradientKey(Graphics gr, KeyDescriptor key)
        {
            // Disabled wins over pressed: a disabled key always gets gray text.
            Color color = key.Pressed ? key.SelectedForeColor : key.ForeColor;
            if (!key.Enabled)
                color = Color.Gray;
            

            global::System.Drawing.Rectangle rect = key.Bounds;
            // Shrinks the rectangle by one pixel on each side; for example, Bounds (10,10,40,30)
            // becomes (11,11,38,28), so the border lines below can run along the key's outer
            // pixels.
            rect.Inflate(-1, -1);

            GradientColor gradientColor1 = key.Enabled ? key.GradientBackColor : key.DisabledGradientBackColor;

            // Without a gradient the key falls back to a solid BackColor over the full bounds, and
            // the pressed state then changes only the text color.
            if (gradientColor1 == null)
            {
                using (SolidBrush brush1 = new SolidBrush(key.BackColor))
                {
                    gr.FillRectangle(brush1, key.Bounds);
                }
            }
            else
            {
                // A pressed key uses PressedGradientBackColor when it can be drawn; otherwise the
                // base gradient is reused with its start and end colors swapped, so the press
                // shows as an inverted gradient.
                GradientColor gradientColor2 = key.Pressed ? (key.PressedGradientBackColor.CanDraw() ? key.PressedGradientBackColor : new GradientColor(gradientColor1.EndColor, gradientColor1.StartColor, gradientColor1.FillDirection)) : gradientColor1;

                gradientColor2.DrawGradient(gr, rect);
            }


            // With the shrunk rect (11,11,38,28) these lines land on y=10 and y=39 for x 11..48,
            // and on x=10 and x=49 for y 11..38: the outer edge of Bounds (10,10,40,30), with the
            // four corner pixels left unpainted.
            using (System.Drawing.Pen p = new System.Drawing.Pen(key.BorderColor))
            {
                gr.DrawLine(p, rect.X, rect.Y - 1, rect.X + rect.Width - 1, rect.Y - 1);
                gr.DrawLine(p, rect.X, rect.Y + rect.Height, rect.X + rect.Width - 1, rect.Y + rect.Height);
                gr.DrawLine(p, rect.X - 1, rect.Y, rect.X - 1, rect.Y + rect.Height - 1);
                gr.DrawLine(p, rect.X + rect.Width, rect.Y, rect.X + rect.Width, rect.Y + rect.Height - 1);
            }

            // Text is laid out in the full key bounds, not in the shrunk rectangle used for the
            // fill.
            System.Drawing.RectangleF rcf = (System.Drawing.RectangleF)key.Bounds;

            DrawText(gr, key.Text, key.Font, color, rcf, key.TextAlignment);

            DrawAreaRectangle(gr, key.ToughBounds);
        }


        /// <summary>
        /// Same flow as DrawGradientSkin: no output at all for an empty layout, and null entries
        /// are skipped only on a full repaint.
        /// </summary>
        private void DrawVistaStyleSkin(global::System.Drawing.Graphics gr, global::System.Drawing.Rectangle aRect, System.Collections.Generic.List<KeyDescriptor> changedKeys)
        {
            if (this.m_KeyDescriptors == null || this.m_KeyDescriptors.Count == 0)
                return;

            if (changedKeys.Count == 0)
            {
                int num1 = this.m_KeyDescriptors.Count;
                for (int i = 0; i < num1; i++)
                {
                    global::Renvaren.Controls.Keyboard.KeyDescriptor descriptor1 = this.m_KeyDescriptors[i];
                    if (descriptor1 != null)
                    {
                        this.DrawVistaStyleKey(gr, descriptor1);
                    }
                }
            }
            else
            {
                int num2 = changedKeys.Count;
                for (int j = 0; j < num2; j++)
                {
                    this.DrawVistaStyleKey(gr, changedKeys[j]);
                }
            }
            ShowKeysInDebugMode(gr);
        }

        private void DrawVistaStyleKey(System.Drawing.Graphics gr, KeyDescriptor key)
        {
            // Only the text turns gray for a disabled key; the background still follows Pressed.
            System.Drawing.Color color1 = key.Pressed ? key.SelectedForeColor : key.ForeColor;
            System.Drawing.Color color2 = key.Pressed ? key.SelectedBackColor : key.BackColor;
            if (!key.Enabled)
                color1 = Color.Gray;
        

         


            global::System.Drawing.Rectangle rect = key.Bounds;
            rect.Inflate(-1, -1);

            // Fills the shrunk rectangle with a vertical gradient based on the chosen back color;
            // the border that follows uses the same outer-edge line layout as DrawGradientKey.
            global::Renvaren.Controls.Keyboard.GradientFill.DrawVistaGradient(gr, color2, rect, FillDirection.Vertical);

            using (System.Drawing.Pen p = new System.Drawing.Pen(key.BorderColor))
            {
                gr.DrawLine(p, rect.X, rect.Y - 1, rect.X + rect.Width - 1, rect.Y - 1);
                gr.DrawLine(p, rect.X, rect.Y + rect.Height, rect.X + rect.Width - 1, rect.Y + rect.Height);
                gr.DrawLine(p, rect.X - 1, rect.Y, rect.X - 1, rect.Y + rect.Height - 1);
                gr.DrawLine(p, rect.X + rect.Width, rect.Y, rect.X + rect.Width, rect.Y + rect.Height - 1);
            }

            System.Drawing.RectangleF rcf = key.Bounds;

            DrawText(gr, key.Text, key.Font, color1, rcf, key.TextAlignment);

            DrawAreaRectangle(gr, key.ToughBounds);
        }

        /// <summary>
        /// Draws a key's text clipped to its rectangle, then restores the caller's clip. Null or
        /// empty text draws nothing. The font is copied from name, size and style and disposed at
        /// the end, so the key's own font is left untouched.
        /// </summary>
        private void DrawText(System.Drawing.Graphics gr, string aText, System.Drawing.Font aFont, System.Drawing.Color aColor, System.Drawing.RectangleF aRectF, Alignment anAlignment)
        {
            if (aText == null || aText.Length == 0)
                return;

            System.Drawing.Font font = new Font(aFont.Name, aFont.Size, aFont.Style);

            System.Drawing.Region reg = gr.Clip;
            // The clip rectangle truncates the float bounds to ints, so text never spills outside
            // the key, even when it is larger than the key.
            System.Drawing.Region new_reg = new System.Drawing.Region(new System.Drawing.Rectangle((int)aRectF.X, (int)aRectF.Y, (int)aRectF.Width, (int)aRectF.Height));
            gr.Clip = new_reg;
            System.Drawing.SolidBrush br = new System.Drawing.SolidBrush(aColor);

            string[] words;
            // Splits on the two-character sequence backslash-n, not on a newline character. It is
            // first collapsed to one backslash and then split on backslashes, so any lone
            // backslash in the text also starts a new line. For example, the text Shift\nLock
            // gives the lines "Shift" and "Lock".
            if (aText.IndexOf("\\n") > -1)
            {
                string s = aText.Replace("\\n", "\\");
                words = s.Split('\\');
            }
            else
            {
                words = new string[1];
                words[0] = aText;
            }
            System.Drawing.SizeF sizeF = new System.Drawing.SizeF(0, 0);
            float maxLength = 0;
            float height = 0;
            // The text block is as wide as the widest line and as tall as the tallest line times
            // the line count.
            for (int i = 0; i < words.Length; i++)
            {
                sizeF = gr.MeasureString(words[i], font);
                if (maxLength < sizeF.Width)
                    maxLength = sizeF.Width;
                if (height < sizeF.Height)
                    height = sizeF.Height;
            }
            System.Drawing.SizeF controlSizeF = new System.Drawing.SizeF(maxLength, height * words.Length);
            System.Drawing.Size parentSize = new System.Drawing.Size((int)aRectF.Width, (int)aRectF.Height);
            int textLeft;
            int textTop;
            // Example: a 60×40 key with two lines, widest 30 and each 15 high, at MiddleCenter
            // gives a 30×30 block, left (60-30)/2=15 and top (40-30)/2=5, so the lines start at
            // offsets 5 and 20.
            GetLocationByAlignment(anAlignment, controlSizeF, parentSize, out textLeft, out textTop);

            System.Drawing.Rectangle rcf = new System.Drawing.Rectangle((int)aRectF.X + textLeft, (int)aRectF.Y + textTop, (int)controlSizeF.Width + 1, (int)controlSizeF.Height + 1);
            // Each line gets a rectangle one line high, and the loop steps it down by that height,
            // so the StringFormat aligns each line only horizontally within the block.
            rcf.Height = (int)height;

            System.Drawing.StringFormat sf = GetStringFormat(anAlignment);
            for (int j = 0; j < words.Length; j++)
            {
                gr.DrawString(words[j], font, br, rcf, sf);
                rcf.Y += (int)height;
            }
            gr.Clip = reg;
            new_reg.Dispose(); new_reg = null;
            br.Dispose(); br = null;
            font.Dispose(); font = null;
        }

        

        /// <summary>
        /// Maps the nine alignments to a StringFormat, where LineAlignment is vertical and
        /// Alignment is horizontal. A value outside the nine returns the default format unchanged.
        /// </summary>
        private System.Drawing.StringFormat GetStringFormat(global::Renvaren.Controls.Keyboard.Alignment anAlignment)
        {
            System.Drawing.StringFormat retSf = new System.Drawing.StringFormat();
            
            switch (anAlignment)
            {
                case global::Renvaren.Controls.Keyboard.Alignment.TopLeft:
                    retSf.LineAlignment = global::System.Drawing.StringAlignment.Near;
                    retSf.Alignment = global::System.Drawing.StringAlignment.Near;
                    break;
                case global::Renvaren.Controls.Keyboard.Alignment.TopCenter:
                    retSf.LineAlignment = global::System.Drawing.StringAlignment.Near;
                    retSf.Alignment = global::System.Drawing.StringAlignment.Center;
                    break;
                case global::Renvaren.Controls.Keyboard.Alignment.TopRight:
                    retSf.LineAlignment = global::System.Drawing.StringAlignment.Near;
                    retSf.Alignment = global::System.Drawing.StringAlignment.Far;
                    break;
                case global::Renvaren.Controls.Keyboard.Alignment.MiddleLeft:
                    retSf.LineAlignment = global::System.Drawing.StringAlignment.Center;
                    retSf.Alignment = global::System.Drawing.StringAlignment.Near;
                    break;
                case global::Renvaren.Controls.Keyboard.Alignment.MiddleCenter:
                    retSf.LineAlignment = global::System.Drawing.StringAlignment.Center;
                    retSf.Alignment = global::System.Drawing.StringAlignment.Center;
                    break;
                case global::Renvaren.Controls.Keyboard.Alignment.MiddleRight:
                    retSf.LineAlignment = global::System.Drawing.StringAlignment.Center;
                    retSf.Alignment = global::System.Drawing.StringAlignment.Far;
                    break;
                case global::Renvaren.Controls.Keyboard.Alignment.BottomLeft:
                    retSf.LineAlignment = global::System.Drawing.StringAlignment.Far;
                    retSf.Alignment = global::System.Drawing.StringAlignment.Near;
                    break;
                case global::Renvaren.Controls.Keyboard.Alignment.BottomCenter:
                    retSf.LineAlignment = global::System.Drawing.StringAlignment.Far;
                    retSf.Alignment = global::System.Drawing.StringAlignment.Center;
                    break;
                case global::Renvaren.Controls.Keyboard.Alignment.BottomRight:
                    retSf.LineAlignment = global::System.Drawing.StringAlignment.Far;
                    retSf.Alignment = global::System.Drawing.StringAlignment.Far;
                    break;
            }
            return retSf;
        }

        /// <summary>
        /// Returns the offset of the text block from the key's top-left corner. Left and top edges
        /// use a 1-pixel inset, right and bottom edges a 2-pixel margin, and centered axes half the
        /// leftover space. The float difference is cast before the integer division; for example, a
        /// 60-wide key with a 45.6-wide block gives 14, so TopCenter yields 7 and TopRight 12. Text
        /// larger than the key gives negative offsets, and the clip in DrawText trims the excess.
        /// </summary>
        private void GetLocationByAlignment(global::Renvaren.Controls.Keyboard.Alignment anAlignment, System.Drawing.SizeF aControlSize, System.Drawing.Size aParentSize, out int aTextLeft, out int aTextTop)
        {
            int horMargin = 2;
            int vertMargin = 2;

            

            switch (anAlignment)
            {
                case global::Renvaren.Controls.Keyboard.Alignment.TopLeft:
                    aTextTop = 1;
                    aTextLeft = 1;
                    break;
                case global::Renvaren.Controls.Keyboard.Alignment.TopCenter:
                    aTextTop = 1;
                    aTextLeft = (int)(aParentSize.Width - aControlSize.Width) / 2;
                    break;
                case global::Renvaren.Controls.Keyboard.Alignment.TopRight:
                    aTextTop = 1;
                    aTextLeft = (int)(aParentSize.Width - aControlSize.Width) - horMargin;
                    break;
                case global::Renvaren.Controls.Keyboard.Alignment.MiddleLeft:
                    aTextTop = (int)(aParentSize.Height - aControlSize.Height) / 2;
                    aTextLeft = 1;
                    break;
                case global::Renvaren.Controls.Keyboard.Alignment.MiddleCenter:
                    aTextLeft = (int)(aParentSize.Width - aControlSize.Width) / 2;
                    aTextTop = (int)(aParentSize.Height - aControlSize.Height) / 2;
                    break;
                case global::Renvaren.Controls.Keyboard.Alignment.MiddleRight:
                    aTextTop = (int)(aParentSize.Height - aControlSize.Height) / 2;
                    aTextLeft = (int)(aParentSize.Width - aControlSize.Width) - horMargin;
                    break;
                case global::Renvaren.Controls.Keyboard.Alignment.BottomLeft:
                    aTextTop = (int)(aParentSize.Height - aControlSize.Height) - vertMargin;
                    aTextLeft = 1;
                    break;
                case global::Renvaren.Controls.Keyboard.Alignment.BottomCenter:
                    aTextTop = (int)(aParentSize.Height - aControlSize.Height) - vertMargin;
                    aTextLeft = (int)(aParentSize.Width - aControlSize.Width) / 2;
                    break;
                case global::Renvaren.Controls.Keyboard.Alignment.BottomRight:
                    // The literal 2 equals vertMargin, so the bottom margin matches the other
                    // bottom alignments.
                    aTextTop = (int)(aParentSize.Height - aControlSize.Height) - 2;
                    aTextLeft = (int)(aParentSize.Width - aControlSize.Width) - horMargin;
                    break;
                default:
                    // Alignment values outside the nine named ones are centered on both axes.
                    aTextLeft = (int)(aParentSize.Width - aControlSize.Width) / 2;
                    aTextTop = (int)(aParentSize.Height - aControlSize.Height) / 2;
                    break;
            }
        }

        /// <summary>
        /// Draws nothing at all, not even the text overlay or debug marks, when no base skin is
        /// set. Keys in the collection are used here without null checks.
        /// </summary>
        private void DrawWithSkin(global::System.Drawing.Graphics gr, global::System.Drawing.Rectangle aRect, System.Collections.Generic.List<KeyDescriptor> changedKeys)
        {
            if (this.m_Skin == null)
                return;

            if (changedKeys.Count == 0)
            {
                // Without stretching, the whole skin is copied at its native pixel size to the
                // origin; with stretching, it is scaled into aRect.
                if (m_StretchImage == false)
                    gr.DrawImage(m_Skin, new Rectangle(0, 0, m_Skin.Width, m_Skin.Height), new Rectangle(0, 0, m_Skin.Width, m_Skin.Height), GraphicsUnit.Pixel);
                else
                    gr.DrawImage(m_Skin, aRect, new Rectangle(0, 0, m_Skin.Width, m_Skin.Height), GraphicsUnit.Pixel);
                
               
                // Only the first pressed key in collection order gets the selected image, because
                // the loop stops at the first match.
                if (m_SkinSelected != null)
                {
                   
                    int keysCount = this.m_KeyDescriptors.Count;
                    for (int i = 0; i < keysCount; i++)
                    {
                        KeyDescriptor key = this.m_KeyDescriptors[i];

                        if (key.Pressed == true)
                        {
                            this.DrawWithSkinKey(gr, aRect, m_SkinSelected, key, m_StretchImage);
                            break;
                        }
                    }
                }
                
                // Disabled keys are painted after the pressed one, so a key that is both pressed
                // and disabled ends up showing the disabled image.
                if (this.m_SkinDisabled != null)
                {
                    
                    int keysCount = this.m_KeyDescriptors.Count;
                    for (int i = 0; i < keysCount; i++)
                    {
                        KeyDescriptor key = this.m_KeyDescriptors[i];

                        if (key.Enabled == false && m_SkinDisabled != null)
                            this.DrawWithSkinKey(gr, aRect, m_SkinDisabled, key, m_StretchImage);
                    }
                }
                
            }
            else
            {
                
                int keyCount = changedKeys.Count;
                for (int i = 0; i < keyCount; i++)
                {
                    KeyDescriptor key = changedKeys[i];                  

                    // On a partial repaint, each key is repainted from the disabled image, from
                    // the selected image when pressed and one exists, or else from the base skin;
                    // this last case restores a released key's normal look.
                    if (key.Enabled == false && m_SkinDisabled != null)
                        DrawWithSkinKey(gr, aRect, m_SkinDisabled, key, m_StretchImage);
                    else
                        DrawWithSkinKey(gr, aRect, m_SkinSelected == null || key.Pressed == false ? m_Skin : m_SkinSelected, key, m_StretchImage);
                }
            }

            // The text overlay and debug marks are drawn for all keys after every repaint,
            // including partial ones.
            DisplayTextOnSkin(gr);
            ShowKeysInDebugMode(gr); 
        }      
       
        /// <summary>
        /// Copies the key's area from a skin image to the key's bounds on screen. Without
        /// stretching, the key's screen bounds are used directly as pixel coordinates in the image.
        /// </summary>
        private void DrawWithSkinKey(global::System.Drawing.Graphics gr, global::System.Drawing.Rectangle aRect, Bitmap skin, KeyDescriptor key, bool stretch)
        {
            Rectangle srcRect = key.Bounds;
            if (stretch == true)
            {
                int skinWidth = skin.Width;
                int skinHeight = skin.Height;

                int viewWidth = aRect.Width;
                int viewHeight = aRect.Height;

                // Maps screen coordinates back into image pixels with integer math; for example, a
                // 480×200 skin in a 240×100 view turns key (20,10,40,30) into source
                // (40,20,80,60). A zero-width or zero-height aRect throws DivideByZeroException
                // here whenever its size differs from the skin's.
                if (viewWidth != skinWidth || viewHeight != skinHeight)
                {
                    srcRect.X = (key.Bounds.X * skinWidth) / viewWidth;
                    srcRect.Y = (key.Bounds.Y * skinHeight) / viewHeight;
                    srcRect.Width = (key.Bounds.Width * skinWidth) / viewWidth;
                    srcRect.Height = (key.Bounds.Height * skinHeight) / viewHeight;
                }
            }
            gr.DrawImage(skin, key.Bounds, srcRect, GraphicsUnit.Pixel);            
        }

       
        /// <summary>
        /// Runs only with the flag on, the Skin style active and debug mode off, since debug mode
        /// draws its own text. It draws text for every key, whatever the changed-key list held.
        /// </summary>
        private void DisplayTextOnSkin(global::System.Drawing.Graphics gr)
        {
            if (!this.m_EnableTextOnSkin || DebugMode == true || this.m_UseSkin != SkinType.Skin)
                return;
            int keysCount = this.m_KeyDescriptors.Count;
            for (int i = 0; i < keysCount; i++)
            {
                KeyDescriptor key = this.m_KeyDescriptors[i];

                System.Drawing.RectangleF rcf = (System.Drawing.RectangleF)key.Bounds;
                    // Pressed keys get their text shifted by PressedTextOffset; the color is
                    // ForeColor, or gray for disabled keys, never SelectedForeColor.
                    if (key.Pressed == true)
                    {
                        rcf.X += this.PressedTextOffset.X;
                        rcf.Y += this.PressedTextOffset.Y;
                    }
                    DrawText(gr, key.Text, key.Font, key.Enabled ? key.ForeColor : Color.Gray, rcf, key.TextAlignment);
            }
        }

        /// <summary>
        /// Debug overlay for the Skin, VistaStyle and Gradient painters: it outlines each key with
        /// its border color and width and marks its touch area. Text is skipped for VistaStyle and
        /// Gradient because their key painters have already drawn it.
        /// </summary>
        private void ShowKeysInDebugMode(Graphics gr)
        {
            if (DebugMode == false)
                return;

            
            int keysCount = this.m_KeyDescriptors.Count;
            for (int i = 0; i < keysCount; i++)
            {
                KeyDescriptor key = this.m_KeyDescriptors[i];
                Pen p = new Pen(key.BorderColor, key.BorderWidth);
                
                gr.DrawRectangle(p, key.Bounds);
                

                System.Drawing.RectangleF rcf = (System.Drawing.RectangleF)key.Bounds;
                if(this.UseSkin != SkinType.VistaStyle && this.UseSkin != SkinType.Gradient)
                    DrawText(gr, key.Text, key.Font, key.ForeColor, rcf, key.TextAlignment);

                DrawAreaRectangle(gr, key.ToughBounds);
                p.Dispose();          
            }
        }

        /// <summary>
        /// Unlike the other painters, this one has no early return and no debug overlay call;
        /// DrawKey itself marks the touch area in debug mode.
        /// </summary>
        private void DrawWithoutSkin(global::System.Drawing.Graphics gr, global::System.Drawing.Rectangle aRect, System.Collections.Generic.List<KeyDescriptor> changedKeys)
        {
            if (changedKeys.Count == 0)
            {
                int num1 = this.m_KeyDescriptors.Count;
                for (int i = 0; i < num1; i++)
                {
                    global::Renvaren.Controls.Keyboard.KeyDescriptor descriptor1 = this.m_KeyDescriptors[i];
                    if (descriptor1 != null)
                    {
                        this.DrawKey(gr, descriptor1);
                    }
                }
            }
            else
            {
                int num2 = changedKeys.Count;
                for (int j = 0; j < num2; j++)
                {
                    this.DrawKey(gr, changedKeys[j]);
                }
            }
        }

       

        /// <summary>
        /// Fills the whole bounds with the back color chosen by Pressed, draws a border according
        /// to BorderStyle (none for any other style), then draws the text and the debug touch area.
        /// A disabled key only turns its text gray.
        /// </summary>
        private void DrawKey(System.Drawing.Graphics gr, global::Renvaren.Controls.Keyboard.KeyDescriptor key)
        {
            System.Drawing.Color foreColor = key.Pressed ? key.SelectedForeColor: key.ForeColor;
            System.Drawing.Color backColor = key.Pressed ? key.SelectedBackColor:key.BackColor;

            if (!key.Enabled)
                foreColor = System.Drawing.Color.Gray;

            using (System.Drawing.SolidBrush brush1 = new System.Drawing.SolidBrush(backColor))
            {
                gr.FillRectangle(brush1, key.Bounds);
            }
            if (key.BorderStyle == global::System.Windows.Forms.BorderStyle.FixedSingle)
            {

                System.Drawing.Pen p = new System.Drawing.Pen(key.BorderColor, key.BorderWidth);

                gr.DrawRectangle(p, key.Bounds);
                
                p.Dispose();
            }
            else if(key.BorderStyle == global::System.Windows.Forms.BorderStyle.Fixed3D)
            {
                DrawFixed3DBorder(gr, key);
            }


            System.Drawing.RectangleF rcf = (System.Drawing.RectangleF)key.Bounds;

            DrawText(gr, key.Text, key.Font, foreColor, rcf, key.TextAlignment);

            DrawAreaRectangle(gr, key.ToughBounds);

        }
        
        /// <summary>
        /// Draws a two-pixel bevel: on the top and left edges a mid-gray outer line with a darker
        /// inner line, and on the bottom and right edges a white outer line with a light gray inner
        /// line. The bottom and right outer lines lie one pixel outside Bounds; for example, Bounds
        /// (0,0,40,30) puts them at y=30 and x=40, while the top and left outer lines sit on y=0
        /// and x=0.
        /// </summary>
        private static void DrawFixed3DBorder(System.Drawing.Graphics gr, global::Renvaren.Controls.Keyboard.KeyDescriptor key)
        {
            System.Drawing.Color c1 = System.Drawing.Color.FromArgb(227, 227, 227);
            System.Drawing.Color c2 = System.Drawing.Color.FromArgb(106, 106, 106);
            System.Drawing.Color c3 = System.Drawing.Color.FromArgb(166, 166, 166);
            System.Drawing.Pen p1 = new System.Drawing.Pen(System.Drawing.Color.White, 1);
            System.Drawing.Pen p2 = new System.Drawing.Pen(c1, 1);
            System.Drawing.Pen p3 = new System.Drawing.Pen(c2, 1);
            System.Drawing.Pen p4 = new System.Drawing.Pen(c3, 1);

            int x1;
            int y1;
            int x2;
            int y2;

            x1 = key.Bounds.X;
            y1 = key.Bounds.Y;
            x2 = key.Bounds.X + key.Bounds.Width - 1;
            y2 = key.Bounds.Y;
            // After each outer line, the endpoints move one pixel inward, so the inner line is one
            // pixel shorter at each end.
            gr.DrawLine(p4, x1, y1, x2, y2); x1 += 1; y1 += 1; x2 -= 1; y2 += 1;
            gr.DrawLine(p3, x1, y1, x2, y2);

            x1 = key.Bounds.X;
            y1 = key.Bounds.Y + key.Bounds.Height ;
            x2 = key.Bounds.X + key.Bounds.Width ;
            y2 = key.Bounds.Y + key.Bounds.Height ;
            gr.DrawLine(p1, x1, y1, x2, y2); x1 += 1; y1 -= 1; x2 -= 1; y2 -= 1;
            gr.DrawLine(p2, x1, y1, x2, y2);

            x1 = key.Bounds.X;
            y1 = key.Bounds.Y;
            x2 = key.Bounds.X;
            y2 = key.Bounds.Y + key.Bounds.Height - 1;
            gr.DrawLine(p4, x1, y1, x2, y2); x1 += 1; y1 += 1; x2 += 1; y2 -= 1;
            gr.DrawLine(p3, x1, y1, x2, y2);

            x1 = key.Bounds.X + key.Bounds.Width;
            y1 = key.Bounds.Y;
            x2 = key.Bounds.X + key.Bounds.Width;
            y2 = key.Bounds.Y + key.Bounds.Height;
            gr.DrawLine(p1, x1, y1, x2, y2); x1 -= 1; y1 += 1; x2 -= 1; y2 -= 1;
            gr.DrawLine(p2, x1, y1, x2, y2);

            p1.Dispose();
            p2.Dispose();
            p3.Dispose();
            p4.Dispose();
        }
      

        /// <summary>
        /// Debug only: draws a solid white rectangle, then black two-pixel dashes every three
        /// pixels on top of it, which gives a dotted outline that stays visible on light and dark
        /// skins. The horizontal loops stop before the right edge, while the vertical loops include
        /// the bottom edge.
        /// </summary>
        private void DrawAreaRectangle(global::System.Drawing.Graphics gr, global::System.Drawing.Rectangle rc)
        {
            if (DebugMode == true)
            {
                using (Pen p = new Pen(Color.White))
                {
                    gr.DrawRectangle(p, rc);
                }
                using (Pen p = new Pen(Color.Black))
                {
                    int xRight = rc.X + rc.Width;
                    int yPointTop = rc.Y;
                    int yPointBottom = rc.Y + rc.Height;
                    int x;
                    for (x = rc.X; x < xRight; x += 3)
                    {
                        gr.DrawLine(p, x, yPointTop, x + 1, yPointTop);
                        gr.DrawLine(p, x, yPointBottom, x + 1, yPointBottom);
                    }

                    int yBottom = rc.Y + rc.Height;
                    int xPointLeft = rc.X;
                    int xPointRight = rc.X + rc.Width;
                    int y;
                    for (y = rc.Y; y <= yBottom; y += 3)
                    {
                        gr.DrawLine(p, xPointLeft, y, xPointLeft, y + 1);
                        gr.DrawLine(p, xPointRight, y, xPointRight, y + 1);
                    }
                }
            }
        }

        /// <summary>
        /// Presses and returns the first non-null, enabled key in collection order whose Bounds
        /// contains the pointer, so with overlapping keys the earlier one wins. Returns null when
        /// no key is hit. Hit-testing uses Bounds, not ToughBounds.
        /// </summary>
        internal KeyDescriptor OnMouseDown(global::System.Windows.Forms.MouseEventArgs e)
        {
            System.Drawing.Point mousePoint = new global::System.Drawing.Point(e.X, e.Y);
            int keysCount = this.m_KeyDescriptors.Count;
            for (int i = 0; i < keysCount; i++)
            {
                global::Renvaren.Controls.Keyboard.KeyDescriptor key = this.m_KeyDescriptors[i];

                if (key != null && key.Enabled == true)
                {
                    if (key.Bounds.Contains(mousePoint))
                    {
                        key.Pressed = true;
                        return key;
                       
                    }
                }
            }
            return null;
        }

        /// <summary>
        /// Returns the first key that is currently pressed, wherever the pointer is. Its Pressed
        /// stays true when released inside its bounds and becomes false outside them, so the caller
        /// can read Pressed to tell a completed click from a cancelled one. Returns null if no key
        /// is pressed.
        /// </summary>
        internal KeyDescriptor OnMouseUp(global::System.Windows.Forms.MouseEventArgs e)
        {
            System.Drawing.Point mousePoint = new global::System.Drawing.Point(e.X, e.Y);
            int keysCount = this.m_KeyDescriptors.Count;
            for (int i = 0; i < keysCount; i++)
            {
                global::Renvaren.Controls.Keyboard.KeyDescriptor key = this.m_KeyDescriptors[i];

                if (key != null && key.Pressed == true)
                {
                    key.Pressed = key.Bounds.Contains(mousePoint);
                    return key;
                }
            }
            return null;
        }



        /// <summary>
        /// Only raises RefreshRequired; the actual painting is left to the listener.
        /// </summary>
        public void Invalidate()
        {
            this.OnRefreshRequired();
        }
        /// <summary>
        /// Falls back to the object's full type name when the name is null or empty.
        /// </summary>
        public override string ToString()
        {
            if (this.m_Name != null && this.m_Name.Length > 0)
                return this.m_Name;
            return base.ToString();
        }
    }
}
