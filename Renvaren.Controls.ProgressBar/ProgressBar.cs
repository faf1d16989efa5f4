/*
 * A Windows Forms control that paints a progress indicator with a border, a background, a bar and
 * optional text. The bar can be continuous, split into blocks, or an animated marquee. OnPaint
 * draws everything into an off-screen back buffer and copies it to the screen in one step. The
 * border and background go into a second cached bitmap, which is redrawn only after a border or
 * background property changes or the control's size changes. Property setters clamp or check their
 * input and call HandleChange to repaint. In marquee styles a Windows Forms timer calls
 * PerformStep on each tick; PerformStep moves the marquee position that the paint code then reads.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Drawing.Imaging;
using Renvaren.Controls.ProgressBar.Design;

namespace Renvaren.Controls.ProgressBar
{
	/// <summary>
	/// Renvaren ProgressBar control.
	/// </summary>
	[Description("Renvaren ProgressBar control.")]
	[Designer(typeof(ProgressBarDesigner))]
	public class ProgressBar : Control
	{
		/// <summary>
		/// Represents the method that will handle the drawing event of the background.
		/// </summary>
		public delegate void DrawBackgroundHandler(object sender, DrawEventArgs e);
		/// <summary>
		/// Represents the method that will handle the drawing event of the bar.
		/// </summary>
		public delegate void DrawBarHandler(object sender, DrawEventArgs e);
		/// <summary>
		/// Represents the method that will handle the drawing event of the text.
		/// </summary>
		public delegate void DrawTextHandler(object sender, DrawEventArgs e);

		/// <summary>
		/// Occurs when a control needs to repaint background.
		/// </summary>
		[Category("Appearance")]
		[Description("Occurs when a control needs to repaint background.")]
		public event DrawBackgroundHandler DrawBackground;
		/// <summary>
		/// Occurs when a control needs to repaint bar.
		/// </summary>
		[Category("Appearance")]
		[Description("Occurs when a control needs to repaint bar.")]
		public event DrawBarHandler DrawBar;
		/// <summary>
		/// Occurs when a control needs to repaint text.
		/// </summary>
		[Category("Appearance")]
		[Description("Occurs when a control needs to repaint text.")]
		public event DrawTextHandler DrawText;

		/// <summary>
		/// Area inside the border. It is (1, 1, Width-2, Height-2) when a border is drawn and
		/// covers the whole control when BorderStyle is None. OnResize and the BorderStyle setter
		/// keep it current. The background and text are drawn into it, and the bar uses it shrunk
		/// by _barMargins.
		/// </summary>
		private Rectangle _clientRect;
		/// <summary>
		/// Reused clip region. DoDrawBlocks and DoDrawContinuous empty it, rebuild it and assign it
		/// as the clip before filling with an image or gradient. Each use starts with MakeEmpty, so
		/// nothing from an earlier draw carries over.
		/// </summary>
		private Region _usefulRegion;
		/// <summary>
		/// Passed to every bar image draw. It carries the colour key set through
		/// BarImageTransparentColor.
		/// </summary>
		private ImageAttributes _imageAttributes;
		/// <summary>
		/// Vertical alignment stays centred; TextAlignment changes only the horizontal Alignment.
		/// </summary>
		private StringFormat _stringFormat;
		/// <summary>
		/// Horizontal offset of the marquee from the left edge of the bar area. In the Move and
		/// Bounce styles it can be negative while the marquee is partly or fully past the left
		/// edge.
		/// </summary>
		private int _marqueePosition;
		/// <summary>
		/// Sign applied to Step when the marquee moves: +1 moves right, -1 moves left. Only the
		/// bounce styles and ResetMarquee change it.
		/// </summary>
		private int _marqueeDirection;
		/// <summary>
		/// Cached border and background image, sized to the control. It is valid only while
		/// _backgroundValid is true.
		/// </summary>
		private Bitmap _backgroundBufferBitmap;
		private Graphics _backgroundBufferGraphics;
		/// <summary>
		/// Full-frame buffer that OnPaint draws into on every paint before copying it to the
		/// screen.
		/// </summary>
		private Bitmap _backBufferBitmap;
		private Graphics _backBufferGraphics;
		/// <summary>
		/// True while the background bitmap holds the current border and background. HandleChange
		/// clears it for border and background changes, and CreateBackBuffer clears it when it
		/// recreates that bitmap.
		/// </summary>
		private bool _backgroundValid;

		#region Draw helper methods  
		/// <summary>
		/// Graphics for the cached background bitmap; the bitmap is recreated if the control's size
		/// has changed.
		/// </summary>
		private Graphics GetBackgroundBuffer()
		{
			return CreateBackBuffer(ProgressBarBufferType.BackgroundBuffer);
		}

		/// <summary>
		/// Graphics for the per-frame back buffer; the buffer is recreated if the control's size
		/// has changed.
		/// </summary>
		private Graphics GetBackBuffer()
		{
			return CreateBackBuffer(ProgressBarBufferType.BackBuffer);
		}

		/// <summary>
		/// Both buffers share this lazy pattern. The matching bitmap/Graphics pair is copied into
		/// locals, the bitmap is replaced when it is missing or differs in size from the control, a
		/// Graphics is made for it if needed, and the pair is written back. Null is returned only
		/// for a buffer type not handled in the switch.
		/// </summary>
		private Graphics CreateBackBuffer(ProgressBarBufferType type)
		{
			Bitmap backBitmap = null;
			Graphics backGraphics = null;

			switch (type)
			{
				case ProgressBarBufferType.BackBuffer:
					backBitmap = _backBufferBitmap;
					backGraphics = _backBufferGraphics;
					break;

				case ProgressBarBufferType.BackgroundBuffer:
					backBitmap = _backgroundBufferBitmap;
					backGraphics = _backgroundBufferGraphics;
					break;

				default:
					return null;
			}

			// Any size change makes the old bitmap useless. For example, growing from 164x20 to
			// 200x20 replaces both buffers on the next paint.
			if (backBitmap == null || backBitmap.Width != Width || backBitmap.Height != Height)
			{
				if (backBitmap != null)
				{
					backBitmap.Dispose();
					backBitmap = null;

					// The old Graphics draws into the bitmap just disposed, so it is disposed too.
					// The null check below then creates a Graphics for the new bitmap.
					if (backGraphics != null)
					{
						backGraphics.Dispose();
						backGraphics = null;
					}
				}

				backBitmap = new Bitmap(Width, Height);

				// A new background bitmap is blank, so the cached background must be drawn again.
				// The back buffer has no such flag because OnPaint repaints all of it every time.
				if (type == ProgressBarBufferType.BackgroundBuffer)
				{
					_backgroundValid = false;
				}
			}

			if (backGraphics == null)
			{
				backGraphics = Graphics.FromImage(backBitmap);
			}
			else if (backBitmap == null)
			{
				backGraphics.Dispose();
				backGraphics = null;
			}

			switch (type)
			{
				case ProgressBarBufferType.BackBuffer:
					_backBufferBitmap = backBitmap;
					_backBufferGraphics = backGraphics;
					break;

				case ProgressBarBufferType.BackgroundBuffer:
					_backgroundBufferBitmap = backBitmap;
					_backgroundBufferGraphics = backGraphics;
					break;

				default:
					return null;
			}

			return backGraphics;
		}
		#endregion
		#region Constructor, Dispose, OnPaint
		/// <summary>
		/// ProgressBar constructor.
		/// </summary>
		public ProgressBar()
		{
			// default values
			_minimum = 0;
			// Range 0..100 with Value 0 and Step 10; the Minimum, Maximum and Value setters later
			// keep Minimum <= Value <= Maximum.
			_maximum = 100;
			_value = 0;
			_step = 10;
			_rightToLeft = false;

			_borderStyle = ProgressBarBorderStyle.Solid;
			_borderColor = SystemColors.ControlText;

			_backgroundColor = SystemColors.Control;
			_backgroundGradientColor = new GradientColor(FillDirection.Horizontal);
			// Edits made inside the gradient object, and not only a whole new object, mark the
			// cached background invalid and repaint.
			_backgroundGradientColor.PropertyChanged += new EventHandler(BackgroundGradientColor_PropertyChanged);
			_backgroundImage = null;

			_barStyle = ProgressBarBarStyle.Continuous;
			_barColor = SystemColors.Highlight;
			_barGradientColor = new GradientColor(FillDirection.Horizontal);
			// Changes to the bar gradient repaint without invalidating the cached background,
			// since the bar is redrawn on every paint anyway.
			_barGradientColor.PropertyChanged += new EventHandler(BarGradientColor_PropertyChanged);
			_barBlockWidth = 10;
			_barBlockSpace = 2;
			_barMargins = new MarginPadding();
			_barFillStyle = ProgressBarBarFillStyle.Stretched;
			_barBorderStyle = ProgressBarBorderStyle.None;
			_barBorderColor = SystemColors.ControlDark;
			_barImage = null;
			_barImageTransparentColor = Color.Transparent;

			// The timer starts disabled and runs only after StartMarquee. Each tick, every 100 ms
			// by default, calls PerformStep.
			_marqueeTimer = new System.Windows.Forms.Timer();
			_marqueeTimer.Tick += new EventHandler(MarqueeTimerTick);
			_marqueeTimer.Interval = 100;
			_marqueeTimer.Enabled = false;
			_marqueeBlockCount = 3;
			_marqueeWidth = 20;
			_marqueeStyle = ProgressBarMarqueeStyle.Move;
			// The marquee starts at the left edge moving right; ResetMarquee restores the same
			// state.
			_marqueePosition = 0;
			_marqueeDirection = 1;

			_showText = false;
			_textAlignment = HorizontalAlignment.Center;
			// Argument 0 is the fraction of the range (see Text), so P0 shows it as a whole
			// percentage. For example, 0.42 is shown as about 42 percent, in the current culture's
			// percent format.
			_textOutputFormat = "{0:P0}";
            
			// control initialization
			_clientRect = new Rectangle(1, 1, Width - 2, Height - 2);
			// A new Region is infinite; every use first calls MakeEmpty and then Union.
			_usefulRegion = new Region();
			_imageAttributes = new ImageAttributes();
			// Bar images draw with no transparent colour until BarImageTransparentColor is set to
			// something other than Transparent.
			_imageAttributes.ClearColorKey();

			_stringFormat = new StringFormat();
			_stringFormat.LineAlignment = StringAlignment.Center;
			// Matches the default TextAlignment of Center; the TextAlignment setter updates this
			// value when it changes.
			_stringFormat.Alignment = StringAlignment.Center;

			// Both buffers are created lazily on the first paint by CreateBackBuffer.
			_backgroundBufferBitmap = null;
			_backgroundBufferGraphics = null;
			_backgroundValid = false;
			_backBufferBitmap = null;
			_backBufferGraphics = null;
		}

		#region Dispose
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			// Disposable members are released only on an explicit dispose; the references are
			// cleared in both cases.
			if (disposing)
			{
				if (_backgroundGradientColor != null)
				{
					// Unsubscribing removes this control's handler from the gradient object, which
					// may still be used elsewhere.
					_backgroundGradientColor.PropertyChanged -= 
						new EventHandler(BackgroundGradientColor_PropertyChanged);
				}

				if (_barGradientColor != null)
				{
					_barGradientColor.PropertyChanged -= 
						new EventHandler(BarGradientColor_PropertyChanged);
				}

				if (_usefulRegion != null)
				{
					_usefulRegion.Dispose();
				}

				if (_stringFormat != null)
				{
					_stringFormat.Dispose();
				}

				if (_marqueeTimer != null)
				{
					_marqueeTimer.Enabled = false;
					_marqueeTimer.Dispose();
				}

				// The pen, brush and pixel bitmap are static and shared by every instance. They
				// are cleared below, so GetPen, GetBrush and DrawPixel create new ones on their
				// next call from any instance.
				if (ProgressBar._cachedPen != null)
				{
					ProgressBar._cachedPen.Dispose();
				}

				if (ProgressBar._cachedSolidBrush != null)
				{
					ProgressBar._cachedSolidBrush.Dispose();
				}

				if (ProgressBar._fakePixel != null)
				{
					ProgressBar._fakePixel.Dispose();
				}

				// Both buffer bitmaps and their Graphics are released here; a later paint on this
				// instance would create them again through CreateBackBuffer.
				if (_backgroundBufferBitmap != null)
				{
					_backgroundBufferBitmap.Dispose();
				}
				if (_backgroundBufferGraphics != null)
				{
					_backgroundBufferGraphics.Dispose();
				}

				if (_backBufferGraphics != null)
				{
					_backBufferGraphics.Dispose();
				}
				if (_backBufferBitmap != null)
				{
					_backBufferBitmap.Dispose();
				}
			}

			// The background and bar images are released but not disposed, so the caller who
			// assigned them still owns them.
			_backgroundGradientColor = null;
			_backgroundImage = null;
			_barGradientColor = null;
			_barImage = null;
			_usefulRegion = null;
			_stringFormat = null;
			_marqueeTimer = null;
			ProgressBar._cachedPen = null;
			ProgressBar._cachedSolidBrush = null;
			ProgressBar._fakePixel = null;

			_backgroundBufferBitmap = null;
			_backgroundBufferGraphics = null;
			_backBufferGraphics = null;
			_backBufferBitmap = null;

			// Base disposal runs last, after all of this control's own resources are gone.
			base.Dispose(disposing);
		}
		#endregion
		#region OnPaint and OnPaintBackground
		/// <summary>
		/// Paints the background of the control.
		/// </summary>
		/// <param name="e">A PaintEventArgs that contains information about the control to paint.</param>
		protected override void OnPaintBackground(PaintEventArgs e)
		{
			// VERY IMPORTANT - DO NOT DELETE - DO NOT CHANGE
			// this is overriden to allow us to do the paint work in OnPaint where we can 
			// paint to an offscreen bitmap and reduce flicker
		}

		/// <summary>
		/// Paints the control.
		/// </summary>
		/// <param name="e">A PaintEventArgs that contains information about the control to paint.</param>
		protected override void OnPaint(PaintEventArgs e)
		{
			// All drawing goes into the back buffer when one is available, and the result is
			// copied to the screen once at the end. That single copy is what keeps the control
			// from flickering, together with the empty OnPaintBackground.
			PaintEventArgs useThisE = null;
			Graphics backGraphics = GetBackBuffer();
			if (backGraphics != null)
			{
				useThisE = new PaintEventArgs(backGraphics,
					new Rectangle(0, 0, this.Width, this.Height));
			}
			else
			{
				useThisE = e;
			}

			//draw background
			DoDrawBorderAndBackground(useThisE);

			//draw bar
			Rectangle barClientRect = _clientRect;
			// The bar area is the client rectangle minus the bar margins. For example, with a
			// 162x18 client rectangle at (1,1) and margins Left=2, Right=2, Top=1, Bottom=1, the
			// bar area is at (3,2) with a size of 158x16.
			barClientRect.Offset(_barMargins.Left, _barMargins.Top);
			barClientRect.Width -= (_barMargins.Left + _barMargins.Right);
			barClientRect.Height -= (_barMargins.Top + _barMargins.Bottom);
			OnDrawBar(new DrawEventArgs(useThisE.Graphics, barClientRect));

			//draw text
			if (_showText)
			{
				// Text is drawn after the bar so it appears on top of it, and it uses the full
				// client rectangle rather than the bar area.
				OnDrawText(new DrawEventArgs(useThisE.Graphics, _clientRect));
			}

			// The buffer is copied only when the drawing went off-screen; otherwise it is already
			// on e.Graphics.
			if (useThisE != e)
			{
				e.Graphics.DrawImage(this._backBufferBitmap, 0, 0);
			}

			// The base call raises the Paint event, so user handlers draw on the screen Graphics
			// over the copied frame.
			base.OnPaint(e);
		}
		#endregion
		#region OnDrawXXX
		/// <summary>
		/// Raises the drawing event of the background.
		/// </summary>
		/// <param name="e">A DrawEventArgs that contains information about the drawing conditions.</param>
		protected internal virtual void OnDrawBackground(DrawEventArgs e)
		{
			// A subscribed handler replaces the default fill completely. Its output is cached with
			// the background, so it runs again only after the background is invalidated.
			if (DrawBackground != null)
			{
				DrawBackground(this, e);
			}
			else
			{
				this.DoDrawBackground(e.Graphics);
			}
		}

		/// <summary>
		/// Raises the drawing event of the bar.
		/// </summary>
		/// <param name="e">A DrawEventArgs that contains information about the drawing conditions.</param>
		protected internal virtual void OnDrawBar(DrawEventArgs e)
		{
			// A subscribed handler replaces all built-in bar drawing, including the marquee
			// styles, and receives the bar area in e.Bounds.
			if (DrawBar != null)
			{
				DrawBar(this, e);
				return;
			}

			Rectangle clientRect = e.Bounds;
			// Large margins can leave the bar area at zero or negative size; in that case nothing
			// is drawn.
			if (clientRect.Width <= 0 || clientRect.Height <= 0) return;

			switch (_barStyle)
			{
				case ProgressBarBarStyle.Blocks:
				case ProgressBarBarStyle.ContinuousBlocks:
				{
					int barBlockWidth = _barBlockWidth;
					int barBlockSpace = _barBlockSpace;
					int totalBlockWidth = barBlockWidth + barBlockSpace;
					int totalWidth = clientRect.Width;

					// value info
					if (_value < _maximum)
					{
						// The filled width is proportional to Value. For example, width 158, range
						// 0..100 and Value 42 gives 158*42/100 = 66, truncated. The division runs
						// only when Value < Maximum, which implies Maximum > Minimum, so the
						// divisor is never zero. When Value equals Maximum the full width is used.
						totalWidth = totalWidth * (_value - _minimum) / (_maximum - _minimum);

						// Any progress above Minimum shows at least one pixel. For example, width
						// 158 with Value 1 of 0..1000 computes 0 and is raised to 1.
						if (totalWidth == 0 && _value > _minimum)
						{
							totalWidth = 1;
						}
					}

					// Number of blocks, rounded up, that the filled width touches. For example, 66
					// pixels with block width 10 and spacing 2 (pitch 12) gives (66+11)/12 = 6
					// blocks.
					int blockCount = (totalWidth + totalBlockWidth - 1) / totalBlockWidth;
					// Nothing is filled yet, so only the cached background shows.
					if (blockCount <= 0)
					{
						//dont repaint
						break;
					}

					Rectangle drawRect = clientRect;
					if (_barStyle == ProgressBarBarStyle.ContinuousBlocks)
					{
						drawRect.Width = totalWidth;
					}
					else
					{
						// In the Blocks style the width is rounded up to whole blocks: 6 blocks
						// become (6-1)*12+10 = 70 pixels, capped at the bar area's width.
						// ContinuousBlocks keeps the exact width, so its last block can be
						// partial.
						drawRect.Width = (blockCount - 1) * (barBlockWidth + barBlockSpace) + barBlockWidth;
						if (drawRect.Width > clientRect.Width)
						{
							drawRect.Width = clientRect.Width;
						}
					}

					if (_rightToLeft)
					{
						// In right-to-left mode the filled part is anchored to the right edge of
						// the bar area.
						drawRect.X = clientRect.Right - drawRect.Width;
					}

					// The right-to-left flag tells DoDrawBlocks to put any partial block at the
					// left end of drawRect.
					DoDrawBlocks(e.Graphics, clientRect, drawRect, _rightToLeft);
				}
				break;

				case ProgressBarBarStyle.Continuous:
				{
					int totalWidth = clientRect.Width;

					// value info
					if (_value < _maximum)
					{
						totalWidth = totalWidth * (_value - _minimum) / (_maximum - _minimum);

						if (totalWidth == 0 && _value > _minimum)
						{
							totalWidth = 1;
						}
					}

					// Unlike the block styles, the continuous bar uses the exact computed width,
					// with no rounding to blocks.
					Rectangle drawRect = new Rectangle(clientRect.Left, clientRect.Top, totalWidth, clientRect.Height);
					if (_rightToLeft)
					{
						drawRect.X = clientRect.Right - drawRect.Width;
					}

					DoDrawContinuous(e.Graphics, clientRect, drawRect);
				}
				break;

				case ProgressBarBarStyle.MarqueeBlocks:
				case ProgressBarBarStyle.MarqueeContinuous:
					{
						// The marquee styles ignore Value; the position comes from
						// _marqueePosition, which PerformStep advances.
						DoDrawMarquee(e.Graphics, clientRect);
					}
					break;
			}
		}

		/// <summary>
		/// Raises the drawing event of the text.
		/// </summary>
		/// <param name="e">A DrawEventArgs that contains information about the drawing conditions.</param>
		protected internal virtual void OnDrawText(DrawEventArgs e)
		{
			// A subscribed handler replaces the default text drawing; e.Bounds is the client
			// rectangle, not the bar area.
			if (DrawText != null)
			{
				DrawText(this, e);
			}
			else
			{
				this.DoDrawText(e.Graphics);
			}
		}
		#endregion

		/// <summary>
		/// Copies the border and background onto the back buffer. The cached background bitmap is
		/// redrawn first only when it is not valid. The copy at the end happens on every paint, so
		/// the cached image covers the whole frame before the bar is drawn.
		/// </summary>
		private void DoDrawBorderAndBackground(PaintEventArgs e)
		{
			bool drawNewBackground = true;
			PaintEventArgs useThisE = null;
			Graphics backGraphics = GetBackgroundBuffer();

			if (backGraphics != null)
			{
				if (_backgroundValid)
				{
					drawNewBackground = false;
				}
				else
				{
					useThisE = new PaintEventArgs(backGraphics,
						new Rectangle(0, 0, this.Width, this.Height));
				}
			}
			else
			{
				useThisE = e;
			}

			if (drawNewBackground)
			{
				// border
				if (_borderStyle != ProgressBarBorderStyle.None)
				{
					DoDrawBorder(useThisE.Graphics);
				}

				OnDrawBackground(new DrawEventArgs(useThisE.Graphics, _clientRect));
				// The cache is marked valid only when the drawing went into the cached bitmap;
				// drawing straight to e leaves it invalid.
				_backgroundValid = !(useThisE == e);
			}

			if (useThisE != e)
			{
				e.Graphics.DrawImage(this._backgroundBufferBitmap, 0, 0);
			}
		}

		private void DoDrawBorder(Graphics gr)
		{
			// DrawRectangle with a one-pixel pen covers width+1 by height+1 pixels, so Width-1 and
			// Height-1 land exactly on the last column and row.
			int width = Width - 1;
			int height = Height - 1;
			Pen foreBorderPen = GetPen(_borderColor);

			gr.DrawRectangle(foreBorderPen, 0, 0, width, height);

			// For the Rounded style, each two-point line below covers one corner pixel and
			// repaints it in the parent's BackColor. If there is no parent, SystemColors.Window is
			// used instead.
			if (_borderStyle == ProgressBarBorderStyle.Rounded)
			{
				Pen backBorderPen;
				if (this.Parent == null)
				{
					backBorderPen = GetPen(SystemColors.Window);
				}
				else
				{
					backBorderPen = GetPen(this.Parent.BackColor);
				}

				gr.DrawLine(backBorderPen, -1, 0, 0, 0);
				gr.DrawLine(backBorderPen, width, 0, width + 1, 0);
				gr.DrawLine(backBorderPen, -1, height, 0, height);
				gr.DrawLine(backBorderPen, width, height, width + 1, height);
			}
		}

		private void DoDrawBackground(Graphics gr)
		{
			// The fill goes in this order: the background image stretched to the client rectangle,
			// then the gradient if it can draw, then the solid BackgroundColor.
			SolidBrush backBrush = GetBrush(_backgroundColor);

			if (_backgroundImage != null)
			{
				gr.DrawImage(_backgroundImage, _clientRect,
					new Rectangle(0, 0, _backgroundImage.Width, _backgroundImage.Height), GraphicsUnit.Pixel);
			}
			else if (_backgroundGradientColor.CanDraw())
			{
				_backgroundGradientColor.DrawGradient(gr, _clientRect);
			}
			else
			{
				gr.FillRectangle(backBrush, _clientRect);
			}
		}

		/// <summary>
		/// Draws the outline of one bar or block. Sizes of 1x1, width 1 and height 1 are handled on
		/// their own as a single pixel, a vertical line or a horizontal line. An empty rectangle or
		/// the None style draws nothing.
		/// </summary>
		private void DoDrawBarBorder(Graphics gr, ProgressBarBorderStyle style, Color c, Rectangle rect)
		{
			if (style == ProgressBarBorderStyle.None || rect.Width <= 0 || rect.Height <= 0)
			{
				return;
			}

			Pen p = GetPen(c);

			if (rect.Width == 1 && rect.Height == 1)
			{
				DrawPixel(gr, c, rect.Left, rect.Top);
				return;
			}
			else if (rect.Width == 1)
			{
				gr.DrawLine(p, rect.Left, rect.Top, rect.Left, rect.Bottom - 1);
				return;
			}
			else if (rect.Height == 1)
			{
				gr.DrawLine(p, rect.Left, rect.Top, rect.Right - 1, rect.Top);
				return;
			}

			// A Rounded outline only 2 pixels wide or tall has no inner pixels to shorten, so it
			// is drawn like Solid.
			if (style == ProgressBarBorderStyle.Solid ||
				(style == ProgressBarBorderStyle.Rounded && (rect.Width == 2 || rect.Height == 2)))
			{
				//clasic border
				gr.DrawRectangle(p, rect.Left, rect.Top, rect.Width - 1, rect.Height - 1);
				return;
			}

			// The Rounded outline is drawn as four edges that leave out the corner pixels. For
			// example, a 10x8 rectangle at (0,0) gets top and bottom lines from x=1 to x=8 and
			// side lines from y=1 to y=6.
			int right = rect.Right - 1;
			int bottom = rect.Bottom - 1;

			//top and bottom lines
			if (rect.Width == 3)
			{
				// With width 3, each horizontal edge is just the middle pixel, so it is drawn as a
				// pixel.
				DrawPixel(gr, c, rect.Left + 1, rect.Top);
				DrawPixel(gr, c, rect.Left + 1, bottom);
			}
			else
			{
				gr.DrawLine(p, rect.Left + 1, rect.Top, right - 1, rect.Top);
				gr.DrawLine(p, rect.Left + 1, bottom, right - 1, bottom);
			}

			//left and right lines
			if (rect.Height == 3)
			{
				// With height 3, each vertical edge is just the middle pixel, so it is drawn as a
				// pixel.
				DrawPixel(gr, c, rect.Left, rect.Top + 1);
				DrawPixel(gr, c, right, rect.Top + 1);
			}
			else
			{
				gr.DrawLine(p, rect.Left, rect.Top + 1, rect.Left, bottom - 1);
				gr.DrawLine(p, right, rect.Top + 1, right, bottom - 1);
			}
		}

		/// <summary>
		/// Fills drawRect with blocks spaced by the block pitch. When bar borders are on, it first
		/// draws every block outline, then shrinks all geometry by one pixel so the fill sits
		/// inside the outlines. The fill uses one of three modes: an image or gradient scaled into
		/// each block, one image or gradient shown through a clip region with the gaps cut out, or
		/// a solid brush per block.
		/// </summary>
		private void DoDrawBlocks(Graphics gr, Rectangle clientRect, Rectangle drawRect, bool rtl)
		{
			int blockWidth = _barBlockWidth;
			int blockSpace = _barBlockSpace;
			int blockWidthSpace = blockWidth + blockSpace;
			int totalWidth = drawRect.Width;

			// Block count rounded up, using the same pitch as OnDrawBar. BarBlockSpace is at least
			// 1 and BarBlockWidth at least 2, so the divisor is at least 3.
			int blockCount = (totalWidth + blockWidthSpace - 1) / blockWidthSpace;
			if (blockCount == 0)
			{
				return;
			}

			int firstBlockWidth = 0;
			int xPos1 = 0;
			if (rtl)
			{
				// In right-to-left mode the leftmost block takes up the leftover width so that the
				// blocks line up with the right end. For example, width 66 at pitch 12 gives 6
				// blocks, with a 6-pixel first block followed by 5 full ones. Width 71 gives 11
				// leftover pixels, which is more than the block width of 10, so xPos1 = 1 pixel of
				// leading gap and the first block is 10 wide.
				firstBlockWidth = totalWidth - (blockCount - 1) * blockWidthSpace;
				if (firstBlockWidth > blockWidth)
				{
					xPos1 = firstBlockWidth - blockWidth;
					firstBlockWidth = blockWidth;
				}
			}

			int xPos = 0;
			Rectangle drawBarOutlineRect = new Rectangle(drawRect.Left, drawRect.Top, blockWidth, drawRect.Height);

			// Outlines are drawn here; the fill that follows uses the inset geometry set at the
			// end of this block.
			if (_barBorderStyle != ProgressBarBorderStyle.None)
			{
				//draw borders
				int b = 0;
				if (rtl)
				{
					//first block
					if (xPos1 > 0)
					{
						xPos += xPos1;
						drawBarOutlineRect.X = drawRect.Left + xPos;
					}
					drawBarOutlineRect.Width = firstBlockWidth;
					DoDrawBarBorder(gr, _barBorderStyle, _barBorderColor, drawBarOutlineRect);

					xPos += firstBlockWidth + blockSpace;
					drawBarOutlineRect.Width = blockWidth;
					b += 1;
					// The first block's fill is also 2 pixels narrower, one pixel inside its
					// outline on each side.
					firstBlockWidth -= 2;
				}

				for (; b < blockCount; ++b)
				{
					drawBarOutlineRect.X = drawRect.Left + xPos;
					// A whole block fits when it ends before the right edge. Otherwise the last
					// block is clipped to the remaining width.
					if (xPos + blockWidth < drawRect.Width)
					{
						//if there is enought space for whole block
						DoDrawBarBorder(gr, _barBorderStyle, _barBorderColor, drawBarOutlineRect);

						xPos += blockWidth;
						if (xPos + blockSpace < drawRect.Width)
						{
							xPos += blockSpace;
						}
						else
						{
							// If the gap would pass the end, xPos is pinned to the end. Later
							// iterations then have zero width left, and DoDrawBarBorder returns
							// without drawing.
							xPos = drawRect.Width;
						}
					}
					else
					{
						//draw last block
						drawBarOutlineRect.Width = drawRect.Width - xPos;
						DoDrawBarBorder(gr, _barBorderStyle, _barBorderColor, drawBarOutlineRect);
						xPos = drawRect.Width;
					}
				}

				//offset rectangle by one pixel frome all sides
				xPos = 0;
				// The fill is inset one pixel on every side: blocks are 2 pixels narrower and gaps
				// 2 pixels wider, so the pitch stays the same. For example, with width 10 and
				// space 2, the fill is 8 wide with a 4-pixel gap.
				blockWidth -= 2;
				blockSpace += 2;
				drawRect.Inflate(-1, -1);

				if (drawRect.Width <= 0 || drawRect.Height <= 0)
				{
					return;
				}

				drawBarOutlineRect.X = drawRect.Left;
				drawBarOutlineRect.Y = drawRect.Top;
				drawBarOutlineRect.Width = blockWidth;
				drawBarOutlineRect.Height = drawRect.Height;
			}

			// Without borders this checks the original block rectangle; with borders, the inset
			// one.
			if (drawBarOutlineRect.Width <= 0 || drawBarOutlineRect.Height <= 0)
			{
				return;
			}

			//draw blocks
			if (_barImage != null || _barGradientColor.CanDraw())
			{
				// FixedToBlock draws the whole image or gradient scaled into each block
				// separately, so every block looks the same.
				if (_barFillStyle == ProgressBarBarFillStyle.FixedToBlock)
				{
					//for all blocks
					int b = 0;
					if (rtl)
					{
						//first block
						if (xPos1 > 0)
						{
							xPos += xPos1;
							drawBarOutlineRect.X = drawRect.Left + xPos;
						}
						if (firstBlockWidth > 0)
						{
							drawBarOutlineRect.Width = firstBlockWidth;
							if (_barImage != null)
							{
								gr.DrawImage(_barImage, drawBarOutlineRect, 0, 0,
									_barImage.Width, _barImage.Height, GraphicsUnit.Pixel, _imageAttributes);
							}
							else
							{
								_barGradientColor.DrawGradient(gr, drawBarOutlineRect);
							}
						}

						xPos += firstBlockWidth + blockSpace;
						drawBarOutlineRect.Width = blockWidth;
						b += 1;
					}

					for (; b < blockCount; ++b)
					{
						drawBarOutlineRect.X = drawRect.Left + xPos;
						if (xPos + blockWidth < drawRect.Width)
						{
							//if there is enought space for whole block
							if (_barImage != null)
							{
								gr.DrawImage(_barImage, drawBarOutlineRect, 0, 0,
									_barImage.Width, _barImage.Height, GraphicsUnit.Pixel, _imageAttributes);
							}
							else
							{
								_barGradientColor.DrawGradient(gr, drawBarOutlineRect);
							}

							xPos += blockWidth;
							if (xPos + blockSpace < drawRect.Width)
							{
								xPos += blockSpace;
							}
							else
							{
								xPos = drawRect.Width;
							}
						}
						else
						{
							//draw last block
							if (drawRect.Width > xPos)
							{
								drawBarOutlineRect.Width = drawRect.Width - xPos;
								if (_barImage != null)
								{
									gr.DrawImage(_barImage, drawBarOutlineRect, 0, 0,
										_barImage.Width, _barImage.Height, GraphicsUnit.Pixel, _imageAttributes);
								}
								else
								{
									_barGradientColor.DrawGradient(gr, drawBarOutlineRect);
								}

								xPos = drawRect.Width;
							}
						}
					}
					return;
				}

				// For Stretched and FixedToControl, the region starts as the whole drawRect and
				// loses each gap. A single fill is then drawn through it, so the image or gradient
				// runs across the blocks as one picture.
				_usefulRegion.MakeEmpty();
				_usefulRegion.Union(drawRect);
				// The excluded rectangles are gap-sized and keep drawRect's top and height, which
				// were already set.
				drawBarOutlineRect.Width = blockSpace;

				//exclude from region
				int b1 = 0;
				if (rtl)
				{
					//first block
					if (xPos1 > 0)
					{
						drawBarOutlineRect.Width = xPos1;
						this._usefulRegion.Exclude(drawBarOutlineRect);
						drawBarOutlineRect.Width = blockSpace;
						xPos += xPos1;
					}

					xPos += firstBlockWidth;
					drawBarOutlineRect.X = drawRect.Left + xPos;
					this._usefulRegion.Exclude(drawBarOutlineRect);
					xPos += blockSpace;
					b1 += 1;
				}

				for (; b1 < blockCount; ++b1)
				{
					// After each whole block the following gap is cut out, matching where the
					// outline loop placed the blocks.
					if (xPos + blockWidth < drawRect.Width)
					{
						//if there is enought space for whole block
						xPos += blockWidth;
						drawBarOutlineRect.X = drawRect.Left + xPos;
						this._usefulRegion.Exclude(drawBarOutlineRect);

						if (xPos + blockSpace < drawRect.Width)
						{
							xPos += blockSpace;
						}
						else
						{
							xPos = drawRect.Width;
						}
					}
					else
					{
						xPos = drawRect.Width;
					}
				}

				//if there is some block space at the and of client rect - clear clip region
				if (drawRect.Width > xPos)
				{
					drawBarOutlineRect.X = drawRect.X + xPos;
					drawBarOutlineRect.Width = drawRect.Width - xPos;
					this._usefulRegion.Exclude(drawBarOutlineRect);
				}

				//draw blocks
				Region oldClip = gr.Clip;
				// The region is assigned as the clip and the previous clip is put back after the
				// fill.
				gr.Clip = _usefulRegion;

				// FixedToControl scales the fill over the whole client rectangle, so the picture
				// stays in place and progress reveals more of it. Stretched scales it over the
				// filled drawRect only.
				if (_barFillStyle == ProgressBarBarFillStyle.FixedToControl)
				{
					drawRect = clientRect;
				}

				if (_barImage != null)
				{
					gr.DrawImage(_barImage, drawRect, 0, 0,
						_barImage.Width, _barImage.Height, GraphicsUnit.Pixel, _imageAttributes);
				}
				else
				{
					_barGradientColor.DrawGradient(gr, drawRect);
				}

				gr.Clip = oldClip;
			}
			else
			{
				// With no image and no usable gradient, each block is filled with the solid
				// BarColor.
				SolidBrush barBrush = GetBrush(_barColor);

				// draw blocks
				int blockStartX = 0;

				if (rtl)
				{
					// first block
					if (xPos1 > 0)
					{
						xPos += xPos1;
						drawBarOutlineRect.X = drawRect.Left + xPos;
					}

					if (firstBlockWidth > 0)
					{
						drawBarOutlineRect.Width = firstBlockWidth;
						gr.FillRectangle(barBrush, drawBarOutlineRect);
					}

					xPos += firstBlockWidth + blockSpace;
					drawBarOutlineRect.Width = blockWidth;
					blockStartX += 1;
				}

				for (; blockStartX < blockCount; ++blockStartX)
				{
					drawBarOutlineRect.X = drawRect.Left + xPos;
					// This is the same whole-block test as in the other loops, written as
					// remaining width greater than the block width.
					if (drawRect.Width - xPos > blockWidth)
					{
						//if there is enought space for whole block
						gr.FillRectangle(barBrush, drawBarOutlineRect);

						xPos += blockWidth;
						if (Width - xPos > blockSpace)
						{
							xPos += blockSpace;
						}
						else
						{
							xPos = drawRect.Width;
						}
					}
					else
					{
						//draw last block
						drawBarOutlineRect.Width = drawRect.Width - xPos;
						gr.FillRectangle(barBrush, drawBarOutlineRect);
						xPos = drawRect.Width;
					}
				}
			}
		}

		/// <summary>
		/// Draws one solid run. The outline comes first when bar borders are on, and the fill is
		/// then inset one pixel on each side. FixedToBlock has no branch of its own here and fills
		/// like Stretched.
		/// </summary>
		private void DoDrawContinuous(Graphics gr, Rectangle clientRect, Rectangle barRect)
		{
			if (_barBorderStyle != ProgressBarBorderStyle.None)
			{
				DoDrawBarBorder(gr, _barBorderStyle, _barBorderColor, barRect);
				barRect.Inflate(-1, -1);
			}

			// A bar 2 pixels wide or less with a border has no inner area left to fill.
			if (barRect.Width <= 0 || barRect.Height <= 0)
				return;

			if (_barImage != null || _barGradientColor.CanDraw())
			{
				// FixedToControl clips to the bar and scales the image or gradient over the whole
				// client rectangle, so growing progress reveals more of a fixed picture instead of
				// squeezing it.
				if (_barFillStyle == ProgressBarBarFillStyle.FixedToControl)
				{
					_usefulRegion.MakeEmpty();
					_usefulRegion.Union(barRect);
					Region oldClip = gr.Clip;
					gr.Clip = _usefulRegion;

					if (_barImage != null)
					{
						gr.DrawImage(_barImage, clientRect, 0, 0,
							_barImage.Width, _barImage.Height, GraphicsUnit.Pixel, _imageAttributes);
					}
					else
					{
						_barGradientColor.DrawGradient(gr, clientRect);
					}

					gr.Clip = oldClip;
				}
				else
				{
					if (_barImage != null)
					{
						gr.DrawImage(_barImage, barRect, 0, 0,
							_barImage.Width, _barImage.Height, GraphicsUnit.Pixel, _imageAttributes);
					}
					else
					{
						_barGradientColor.DrawGradient(gr, barRect);
					}
				}
			}
			else
			{
				//no gradient or image
				SolidBrush barBrush = GetBrush(_barColor);
				// The shared brush is recoloured to BarColor just before the fill.
				gr.FillRectangle(barBrush, barRect);
			}
		}

		/// <summary>
		/// Draws the marquee at _marqueePosition inside the bar area. The marquee is MarqueeWidth
		/// pixels wide for MarqueeContinuous. For MarqueeBlocks it is whole blocks: with 3 blocks
		/// of width 10 and spacing 2, that is (3-1)*12+10 = 34 pixels.
		/// </summary>
		private void DoDrawMarquee(Graphics gr, Rectangle clientRect)
		{
			int barWidth = _marqueeWidth;
			if (_barStyle == ProgressBarBarStyle.MarqueeBlocks)
			{
				barWidth = (_marqueeBlockCount - 1) * (_barBlockWidth + _barBlockSpace) + _barBlockWidth;
			}

			switch (_marqueeStyle)
			{
				case ProgressBarMarqueeStyle.Move:
				case ProgressBarMarqueeStyle.Bounce:
				case ProgressBarMarqueeStyle.BounceInside:
				{
					int tmpWidth = barWidth;
					int tmpPos = _marqueePosition;
					bool rtl = false;

					// Partly past the left edge: only the visible part is drawn, starting at x=0.
					// For example, position -10 and width 34 draw 24 pixels. The right-to-left
					// flag keeps the block pattern aligned to the marquee's right end, so the cut
					// block is at the left.
					if (_marqueePosition < 0)
					{
						tmpPos = 0;
						tmpWidth += _marqueePosition;
						rtl = true;
					}
					else if (_marqueePosition + barWidth >= clientRect.Width)
					{
						tmpWidth = clientRect.Width - _marqueePosition;
					}

					if (_barStyle == ProgressBarBarStyle.MarqueeContinuous)
					{
						DoDrawContinuous(gr, clientRect, new Rectangle(clientRect.Left + tmpPos,
							clientRect.Top, tmpWidth, clientRect.Height));
					}
					else if (_barStyle == ProgressBarBarStyle.MarqueeBlocks)
					{
						DoDrawBlocks(gr, clientRect, new Rectangle(clientRect.Left + tmpPos,
							clientRect.Top, tmpWidth, clientRect.Height), rtl);
					}
				}
				break;

				// MoveInside wraps the marquee around: the part past the right edge reappears at
				// the left edge. PerformStep keeps the position within 0..width-1 for this style.
				case ProgressBarMarqueeStyle.MoveInside:
				{
					if (_marqueePosition + barWidth < clientRect.Width)
					{
						if (_barStyle == ProgressBarBarStyle.MarqueeContinuous)
						{
							DoDrawContinuous(gr, clientRect, new Rectangle(clientRect.Left + _marqueePosition,
								clientRect.Top, barWidth, clientRect.Height));
						}
						else if (_barStyle == ProgressBarBarStyle.MarqueeBlocks)
						{
							DoDrawBlocks(gr, clientRect, new Rectangle(clientRect.Left + _marqueePosition,
								clientRect.Top, barWidth, clientRect.Height), false);
						}
					}
					else
					{
						// Overflow width for the left piece. For example, width 158, position 140
						// and marquee width 34 give 16 pixels at the left and 18 at the right.
						int rtlWidth = _marqueePosition + barWidth - clientRect.Width;
						if (_barStyle == ProgressBarBarStyle.MarqueeContinuous)
						{
							DoDrawContinuous(gr, clientRect, new Rectangle(clientRect.Left,
								clientRect.Top, rtlWidth, clientRect.Height));
							DoDrawContinuous(gr, clientRect, new Rectangle(clientRect.Left + _marqueePosition,
								clientRect.Top, clientRect.Width - _marqueePosition, clientRect.Height));
						}
						else if (_barStyle == ProgressBarBarStyle.MarqueeBlocks)
						{
							// The left piece is laid out right-to-left so its blocks continue the
							// pattern of the right piece.
							DoDrawBlocks(gr, clientRect, new Rectangle(clientRect.Left,
								clientRect.Top, rtlWidth, clientRect.Height), true);
							DoDrawBlocks(gr, clientRect, new Rectangle(clientRect.Left + _marqueePosition,
								clientRect.Top, clientRect.Width - _marqueePosition, clientRect.Height), false);
						}
					}
				}
				break;
			}
		}

		private void DoDrawText(Graphics gr)
		{
			// The string comes from the Text getter, formatted on each paint. It is drawn in
			// ForeColor over the whole client rectangle, with the alignment held in _stringFormat.
			gr.DrawString(this.Text, this.Font, GetBrush(this.ForeColor),
				new RectangleF(this._clientRect.Left, this._clientRect.Top,
				this._clientRect.Width, this._clientRect.Height), this._stringFormat);
		}

		/// <summary>
		/// Raises the Resize event.
		/// </summary>
		/// <param name="e">An EventArgs that contains the event data.</param>
		protected override void OnResize(EventArgs e)
		{
			base.OnResize(e);

			// The client rectangle follows the new size. The buffers are resized lazily on the
			// next paint by CreateBackBuffer's size check, which also invalidates the cached
			// background.
			if (_borderStyle == ProgressBarBorderStyle.None)
			{
				this._clientRect.Size = Size;
				this._clientRect.X = this._clientRect.Y = 0;
			}
			else
			{
				this._clientRect.X = this._clientRect.Y = 1;
				this._clientRect.Width = Width - 2;
				this._clientRect.Height = Height - 2;
			}
		}

		/// <summary>
		/// This method is called by the framework when the container control performs 
		/// its layout using DPI aware operations.
		/// </summary>
		protected override void ScaleControl(SizeF factor, BoundsSpecified specified)
		{
			// Horizontal sizes scale by the width factor and the vertical margins by the height
			// factor. Casting to int truncates: a factor of 1.5 turns width 10, space 2 and
			// marquee 20 into 15, 3 and 30. The values go through the property setters, so their
			// limits apply: the space stays at least 1, the block width at least 2, and a
			// MarqueeWidth that truncates below 1 makes that setter throw.
			float widthScaleFactor = factor.Width;
			if (widthScaleFactor != 1.0f)
			{
				BarBlockSpace = (int)(BarBlockSpace * widthScaleFactor);
				BarBlockWidth = (int)(BarBlockWidth * widthScaleFactor);
				MarqueeWidth = (int)(MarqueeWidth * widthScaleFactor);
				BarMargins = new MarginPadding((int)(BarMargins.Left * widthScaleFactor), BarMargins.Top, (int)(BarMargins.Right * widthScaleFactor), BarMargins.Bottom);
			}

			float heightScaleFactor = factor.Height;
			if (heightScaleFactor != 1.0f)
			{
				BarMargins = new MarginPadding(BarMargins.Left, (int)(BarMargins.Top * heightScaleFactor), BarMargins.Right, (int)(BarMargins.Bottom * heightScaleFactor));
			}

			// The base call scales the control's own bounds after the bar geometry has been
			// adjusted.
			base.ScaleControl(factor, specified);
		}
		#endregion
		#region Properties, ShouldSerialize
		/// <summary>
		/// Default size of the control.
		/// </summary>
		protected override Size DefaultSize
		{
			get { return new Size(164, 20); }
		}
		
		/// <summary>
		/// Returns string representing control state.
		/// </summary>
		/// <returns></returns>
		public override string ToString()
		{
			return string.Format("Value = {0}, Minimum = {1}, Maximum = {2}", Value, Minimum, Maximum);
		}
		#endregion
		#region Public members

		/// <summary>
		/// Increments the current position of the ProgressBar by the specified amount.
		/// </summary>
		/// <param name="value">The amount by which to increment the ProgressBar's current position.</param>
		public void Increment(int value)
		{
			// Value is ignored in the marquee styles, so Increment does nothing there.
			if (_barStyle == ProgressBarBarStyle.MarqueeBlocks
				|| _barStyle == ProgressBarBarStyle.MarqueeContinuous)
				return;

			_value += value;

			// The result is clamped to the range; a negative amount moves Value back toward
			// Minimum.
			if (_value < _minimum)
				_value = _minimum;
			if (_value > _maximum)
				_value = _maximum;

			Invalidate();
		}

		/// <summary>
		/// Advances the current position of the ProgressBar by the amount of the Step property.
		/// </summary>
		public void PerformStep()
		{
			// In the marquee styles a step moves the marquee instead of changing Value. The timer
			// calls this on each tick.
			if (_barStyle == ProgressBarBarStyle.MarqueeBlocks
				|| _barStyle == ProgressBarBarStyle.MarqueeContinuous)
			{
				// The same bar area OnPaint computes, because _marqueePosition is measured from
				// its left edge.
				Rectangle clientRect = _clientRect;
				clientRect.Offset(_barMargins.Left, _barMargins.Top);
				clientRect.Width -= (_barMargins.Left + _barMargins.Right);
				clientRect.Height -= (_barMargins.Top + _barMargins.Bottom);

				int barWidth = _marqueeWidth;
				if (_barStyle == ProgressBarBarStyle.MarqueeBlocks)
				{
					barWidth = (_marqueeBlockCount - 1) * (_barBlockWidth + _barBlockSpace) + _barBlockWidth;
				}

				// The marquee moves Step pixels in the current direction, for example +10 or -10
				// by default.
				_marqueePosition += _step * _marqueeDirection;

				switch (_marqueeStyle)
				{
					case ProgressBarMarqueeStyle.Move:
						// Move: once the marquee leaves one side it re-enters from the other,
						// starting fully hidden. For example, width 158 and marquee width 34:
						// position 160 becomes 160-192 = -32.
						if (_marqueePosition >= clientRect.Width)
						{
							_marqueePosition -= clientRect.Width + barWidth;
						}
						else if (_marqueePosition <= -barWidth)
						{
							_marqueePosition += clientRect.Width + barWidth;
						}
						break;

					case ProgressBarMarqueeStyle.MoveInside:
						// MoveInside: the position wraps within the bar area. For example, 160
						// becomes 2 with width 158.
						if (_marqueePosition >= clientRect.Width)
						{
							_marqueePosition -= clientRect.Width;
						}
						else if (_marqueePosition < 0)
						{
							_marqueePosition += clientRect.Width;
						}
						break;

					case ProgressBarMarqueeStyle.Bounce:
						// Bounce: the marquee may go fully out of view. It then snaps to the edge
						// and reverses: past the left edge the position becomes -barWidth, and
						// past the right edge it becomes the width. For example, 162 becomes 158
						// and the direction becomes -1.
						if (_marqueePosition < -barWidth)
						{
							_marqueeDirection *= -1;
							_marqueePosition -= barWidth + _marqueePosition;
						}
						else if (_marqueePosition >= clientRect.Width)
						{
							_marqueeDirection *= -1;
							_marqueePosition -= _marqueePosition - clientRect.Width;
						}
						break;

					case ProgressBarMarqueeStyle.BounceInside:
						// BounceInside: the marquee stays fully inside. A negative position is
						// mirrored (-4 becomes 4). Touching the right edge moves it to width minus
						// marquee width, 158-34 = 124, and the direction reverses.
						if (_marqueePosition < 0)
						{
							_marqueeDirection *= -1;
							_marqueePosition *= -1;
						}
						else if (_marqueePosition + barWidth >= clientRect.Width)
						{
							_marqueeDirection *= -1;
							_marqueePosition -= _marqueePosition + barWidth - clientRect.Width;
						}
						break;
				}

				Invalidate();
				return;
			}

			// A normal step adds Step, which may be negative, and clamps the result to the range.
			_value += _step;

			if (_value < _minimum)
			{
				_value = _minimum;
			}
			if (_value > _maximum)
			{
				_value = _maximum;
			}

			Invalidate();
		}

		/// <summary>
		/// Starts marquee animation.
		/// </summary>
		public void StartMarquee()
		{
			// The timer runs only in the marquee styles; in other styles this call does nothing.
			if (_barStyle == ProgressBarBarStyle.MarqueeBlocks
				|| _barStyle == ProgressBarBarStyle.MarqueeContinuous)
			{
				_marqueeTimer.Enabled = true;
			}
		}

		/// <summary>
		/// Stops marquee animation.
		/// </summary>
		public void StopMarquee()
		{
			_marqueeTimer.Enabled = false;
		}

		/// <summary>
		/// Resets marquee animation to the initial state.
		/// </summary>
		public void ResetMarquee()
		{
			// Back to the left edge moving right, as in the constructor; the timer state is
			// unchanged.
			_marqueePosition = 0;
			_marqueeDirection = 1;
			Invalidate();
		}

		private void MarqueeTimerTick(object sender, EventArgs e)
		{
			this.PerformStep();
		}
		#endregion

		#region Support properties
		/// <summary>
		/// Bit flags passed to HandleChange, which tests them with a bitwise AND.
		/// </summary>
		private enum ProgressBarChangeType
		{
			ProgressBarPropertyChanged = 0x0001,
			BorderPropertyChanged = 0x0002,
			BackgroundPropertyChanged = 0x0004,
			BarPropertyChanged = 0x0008,
			TextPropertyChanged = 0x0010,
		}

		private enum ProgressBarBufferType
		{
			BackBuffer,
			BackgroundBuffer,
		}

		/// <summary>
		/// Every change repaints. Only border and background changes drop the cached background.
		/// Bar and text changes need no more than a repaint, because they are drawn into the back
		/// buffer on every paint.
		/// </summary>
		private void HandleChange(ProgressBarChangeType type)
		{
			//handle background change
			if ((type & (ProgressBarChangeType.BackgroundPropertyChanged | ProgressBarChangeType.BorderPropertyChanged)) != 0)
			{
				this._backgroundValid = false;
			}

			Invalidate();
		}
		#endregion

		#region Progress related properties
		private int _minimum;
		private int _maximum;
		private int _value;
		private int _step;
		private bool _rightToLeft;

		/// <summary>
		/// The lower bound of the range this ProgressBar is working with.
		/// </summary>
		[Category("Behavior")]
		[Description("The lower bound of the range this ProgressBar is working with.")]
		[DefaultValue(0)]
		[RefreshProperties(RefreshProperties.All)]
		public int Minimum
		{
			get { return this._minimum; }
			set
			{
				// Negative values become 0. Raising Minimum above Maximum or Value pulls them up
				// too. For example, Minimum = 150 with Maximum 100 and Value 42 makes all three
				// 150.
				if (value < 0)
				{
					value = 0;
				}

				if (_minimum != value)
				{
					_minimum = value;

					if (_minimum > _maximum)
					{
						_maximum = _minimum;
					}
					if (_minimum > _value)
					{
						_value = _minimum;
					}

					HandleChange(ProgressBarChangeType.ProgressBarPropertyChanged);
				}
			}
		}

		/// <summary>
		/// The upper bound of the range this ProgressBar is working with.
		/// </summary>
		[Category("Behavior")]
		[Description("The upper bound of the range this ProgressBar is working with.")]
		[DefaultValue(100)]
		[RefreshProperties(RefreshProperties.All)]
		public int Maximum
		{
			get { return _maximum; }
			set
			{
				// Negative values become 0. Lowering Maximum below Minimum or Value pulls them
				// down. For example, Maximum = 30 with Minimum 50 and Value 42 makes all three 30.
				if (value < 0)
				{
					value = 0;
				}

				if (_maximum != value)
				{
					_maximum = value;

					if (_maximum < _minimum)
					{
						_minimum = _maximum;
					}
					if (_maximum < _value)
					{
						_value = _maximum;
					}

					HandleChange(ProgressBarChangeType.ProgressBarPropertyChanged);
				}
			}
		}

		/// <summary>
		/// The current value for the ProgressBar, in the range specified by the minimum and maximum properties.
		/// </summary>
		[Category("Behavior")]
		[Description("The current value for the ProgressBar, in the range specified by the minimum and maximum properties.")]
		[DefaultValue(0)]
		public int Value
		{
			get { return _value; }
			set
			{
				// Out-of-range values are clamped rather than rejected, and the control repaints
				// only when the stored value changes.
				if (value < _minimum)
				{
					value = _minimum;
				}
				if (value > _maximum)
				{
					value = _maximum;
				}

				if (_value != value)
				{
					_value = value;
					HandleChange(ProgressBarChangeType.ProgressBarPropertyChanged);
				}
			}
		}

		/// <summary>
		/// The amount to increment the current value of the control by when the PerformStep() method is called.
		/// </summary>
		[Category("Behavior")]
		[Description("The amount to increment the current value of the control by when the PerformStep() method is called.")]
		[DefaultValue(10)]
		public int Step
		{
			get { return _step; }
			// There is no check and no repaint. A negative Step makes PerformStep count down, or
			// reverses the marquee's effective direction.
			set { _step = value; }
		}

		/// <summary>
		/// Indicating whether control's  elements are aligned to support right-to-left locales.
		/// </summary>
		[Category("Appearance")]
		[Description("Indicating whether control's elements are aligned to support right-to-left locales.")]
		[DefaultValue(false)]
		public bool RightToLeft
		{
			// This bool hides Control's inherited RightToLeft property, and only this value
			// affects the drawing here.
			get { return _rightToLeft; }
			set
			{
				if (_rightToLeft != value)
				{
					_rightToLeft = value;
					HandleChange(ProgressBarChangeType.ProgressBarPropertyChanged);
				}
			}
		}
		#endregion

		#region Border properties, ShouldSerializeXXX
		private ProgressBarBorderStyle _borderStyle;
		private Color _borderColor;

		/// <summary>
		/// This property allows the user to set the style of the border.
		/// </summary>
		[Category("Border")]
		[Description("This property allows the user to set the style of the border.")]
		public ProgressBarBorderStyle BorderStyle
		{
			get { return _borderStyle; }
			set
			{
				if (_borderStyle != value)
				{
					// The client rectangle is adjusted before the new style is stored, because the
					// old style decides the case. Only switching to or from None changes the
					// rectangle; Solid and Rounded share the 1-pixel inset.
					if (value == ProgressBarBorderStyle.None)
					{
						this._clientRect.Size = Size;
						this._clientRect.X = this._clientRect.Y = 0;
					}
					else if (this._borderStyle == ProgressBarBorderStyle.None)
					{
						this._clientRect.X = this._clientRect.Y = 1;
						this._clientRect.Width = Width - 2;
						this._clientRect.Height = Height - 2;
					}

					_borderStyle = value;
					HandleChange(ProgressBarChangeType.BorderPropertyChanged);
				}
			}
		}

		/// <summary>
		/// Indicates whether the BorderStyle should be persisted.
		/// </summary>
		/// <returns>True if value of BorderStyle is not default; otherwise potentialy false.</returns>
		protected virtual bool ShouldSerializeBorderStyle()
		{
			// Solid is the default style; there is no DefaultValue attribute, so the designer uses
			// this method instead.
			return _borderStyle != ProgressBarBorderStyle.Solid;
		}

		/// <summary>
		/// This property allows the user to set the color of the border.
		/// </summary>
		[Category("Border")]
		[Description("This property allows the user to set the color of the border.")]
		[DefaultValue(typeof(Color), "ControlText")]
		public Color BorderColor
		{
			get { return _borderColor; }
			set
			{
				if (_borderColor != value)
				{
					_borderColor = value;

					// With no border the colour is only stored. It shows after a border style is
					// set, and that setter repaints.
					if (_borderStyle != ProgressBarBorderStyle.None)
					{
						HandleChange(ProgressBarChangeType.BorderPropertyChanged);
					}
				}
			}
		}
		#endregion
		#region Background properties, ShouldSerializeXXX
		private Color _backgroundColor;
		private GradientColor _backgroundGradientColor;
		private Image _backgroundImage;

		/// <summary>
		/// This property allows the user to set the color of the background.
		/// </summary>
		[Category("Background")]
		[Description("This property allows the user to set the color of the background.")]
		[DefaultValue(typeof(Color), "Control")]
		public Color BackgroundColor
		{
			get { return _backgroundColor; }
			set
			{
				if (_backgroundColor != value)
				{
					_backgroundColor = value;
					HandleChange(ProgressBarChangeType.BackgroundPropertyChanged);
				}
			}
		}

		/// <summary>
		/// This property allows the user to set the gradient colors of the background.
		/// </summary>
		[Category("Background")]
		[Description("This property allows the user to set the gradient colors of the background.")]
		public GradientColor BackgroundGradientColor
		{
			get { return _backgroundGradientColor; }
			set
			{
				if (_backgroundGradientColor != value)
				{
					// The PropertyChanged subscription moves from the old gradient object to the
					// new one, so only the current one triggers repaints.
					this._backgroundGradientColor.PropertyChanged -= 
						new EventHandler(BackgroundGradientColor_PropertyChanged);
					_backgroundGradientColor = value;
					this._backgroundGradientColor.PropertyChanged += 
						new EventHandler(BackgroundGradientColor_PropertyChanged);

					HandleChange(ProgressBarChangeType.BackgroundPropertyChanged);
				}
			}
		}

		/// <summary>
		/// Indicates whether the BackgroundGradientColor should be persisted.
		/// </summary>
		/// <returns>True if value of BackgroundGradientColor is not default; otherwise potentialy false.</returns>
		protected virtual bool ShouldSerializeBackgroundGradientColor()
		{
			// The gradient is persisted when anything differs from its default: all four colours
			// Transparent, both middle offsets at 50, and a Horizontal direction.
			bool useTrasparent = (_backgroundGradientColor.StartColor != Color.Transparent);
			bool useTrasparent2 = (_backgroundGradientColor.EndColor != Color.Transparent);
			bool useTrasparent3 = (_backgroundGradientColor.MiddleColor1 != Color.Transparent);
			bool useTrasparent4 = (_backgroundGradientColor.MiddleColor2 != Color.Transparent);
			bool useMiddleColors = (_backgroundGradientColor.MiddleColor1Offset != 50 ||
				_backgroundGradientColor.MiddleColor2Offset != 50);
			bool useDefaultMiddleColor = (_backgroundGradientColor.FillDirection != FillDirection.Horizontal);

			return (useTrasparent || useTrasparent2 || useTrasparent3 || useTrasparent4
				|| useMiddleColors || useDefaultMiddleColor);
		}

		/// <summary>
		/// A change inside the background gradient invalidates the cached background.
		/// </summary>
		private void BackgroundGradientColor_PropertyChanged(object sender, EventArgs e)
		{
			HandleChange(ProgressBarChangeType.BackgroundPropertyChanged);
		}

		/// <summary>
		/// This property allows the user to set the image of the background.
		/// </summary>
		[Category("Background")]
		[Description("This property allows the user to set the image of the background.")]
		[DefaultValue(null)]
		public override Image BackgroundImage
		{
			// The image is kept in this control's own field; DoDrawBackground stretches it over
			// the client rectangle.
			get { return _backgroundImage; }
			set
			{
				if (_backgroundImage != value)
				{
					_backgroundImage = value;
					HandleChange(ProgressBarChangeType.BackgroundPropertyChanged);
				}
			}
		}
		#endregion
		#region Bar properties, ShouldSerializeXXX
		private ProgressBarBarStyle _barStyle;
		private Color _barColor;
		private GradientColor _barGradientColor;
		private int _barBlockWidth;
		private int _barBlockSpace;
		private MarginPadding _barMargins;
		private ProgressBarBarFillStyle _barFillStyle;
		private ProgressBarBorderStyle _barBorderStyle;
		private Color _barBorderColor;
		private Image _barImage;
		private Color _barImageTransparentColor;

		/// <summary>
		/// Specifies the style that is used to indicate the progress of an operation.
		/// </summary>
		[Category("Bar")]
		[Description("Specifies the style that is used to indicate the progress of an operation.")]
		public ProgressBarBarStyle BarStyle
		{
			get { return _barStyle; }
			set
			{
				// Switching to a marquee style does not start the timer; StartMarquee must be
				// called.
				if (_barStyle != value)
				{
					_barStyle = value;
					HandleChange(ProgressBarChangeType.BarPropertyChanged);
				}
			}
		}

		/// <summary>
		/// Indicates whether the BarStyle should be persisted.
		/// </summary>
		/// <returns>True if value of BarStyle is not default; otherwise potentialy false.</returns>
		protected virtual bool ShouldSerializeBarStyle()
		{
			return (_barStyle != ProgressBarBarStyle.Continuous);
		}

		/// <summary>
		/// This property allows the user to set the color of the bar.
		/// </summary>
		[Category("Bar")]
		[Description("This property allows the user to set the color of the bar.")]
		[DefaultValue(typeof(Color), "Highlight")]
		public Color BarColor
		{
			get { return _barColor; }
			set
			{
				if (_barColor != value)
				{
					_barColor = value;
					HandleChange(ProgressBarChangeType.BarPropertyChanged);
				}
			}
		}

		/// <summary>
		/// This property allows the user to set the gradient colors of the bar.
		/// </summary>
		[Category("Bar")]
		[Description("This property allows the user to set the gradient colors of the bar.")]
		public GradientColor BarGradientColor
		{
			get { return _barGradientColor; }
			set
			{
				if (_barGradientColor != value)
				{
					// The subscription moves to the new gradient object, as in
					// BackgroundGradientColor.
					this._barGradientColor.PropertyChanged -=
						new EventHandler(BarGradientColor_PropertyChanged);

					_barGradientColor = value;

					this._barGradientColor.PropertyChanged +=
						new EventHandler(BarGradientColor_PropertyChanged);

					HandleChange(ProgressBarChangeType.BarPropertyChanged);
				}
			}
		}

		/// <summary>
		/// Indicates whether the BarGradientColor should be persisted.
		/// </summary>
		/// <returns>True if value of BarGradientColor is not default; otherwise potentialy false.</returns>
		protected virtual bool ShouldSerializeBarGradientColor()
		{
			// Same default test as the background gradient: Transparent colours, offsets of 50 and
			// a Horizontal direction.
			bool useTrasparent = (_barGradientColor.StartColor != Color.Transparent);
			bool useTrasparent2 = (_barGradientColor.EndColor != Color.Transparent);
			bool useTrasparent3 = (_barGradientColor.MiddleColor1 != Color.Transparent);
			bool useTrasparent4 = (_barGradientColor.MiddleColor2 != Color.Transparent);
			bool useMiddleColors = (_barGradientColor.MiddleColor1Offset != 50 ||
				_barGradientColor.MiddleColor2Offset != 50);
			bool useDefaultMiddleColor = (_barGradientColor.FillDirection != FillDirection.Horizontal);

			return (useTrasparent || useTrasparent2 || useTrasparent3 || useTrasparent4
				|| useMiddleColors || useDefaultMiddleColor);
		}

		private void BarGradientColor_PropertyChanged(object sender, EventArgs e)
		{
			HandleChange(ProgressBarChangeType.BarPropertyChanged);
		}

		/// <summary>
		/// This property allows the user to set the width of the block.
		/// </summary>
		[Category("Bar")]
		[Description("This property allows the user to set the width of the block.")]
		[DefaultValue(10)]
		public int BarBlockWidth
		{
			get { return _barBlockWidth; }
			set
			{
				// Values below 2 become 2, so the one-pixel inset on each side used with bar
				// borders leaves a fill width of 0 or more.
				if (value < 2)
				{
					value = 2;
				}

				if (_barBlockWidth != value)
				{
					_barBlockWidth = value;
					HandleChange(ProgressBarChangeType.BarPropertyChanged);
				}
			}
		}

		/// <summary>
		/// This property allows the user to set the space width between blocks.
		/// </summary>
		[Category("Bar")]
		[Description("This property allows the user to set the space width between blocks.")]
		[DefaultValue(2)]
		public int BarBlockSpace
		{
			get { return _barBlockSpace; }
			set
			{
				// Values below 1 become 1, which keeps the block pitch at least 3 for the
				// block-count divisions.
				if (value < 1)
				{
					value = 1;
				}

				if (_barBlockSpace != value)
				{
					_barBlockSpace = value;
					HandleChange(ProgressBarChangeType.BarPropertyChanged);
				}
			}
		}

		/// <summary>
		/// This property allows the user to set the margins of the bar.
		/// </summary>
		[Category("Bar")]
		[Description("This property allows the user to set the margins of the bar.")]
		[TypeConverter(typeof(MarginPaddingConverter))]
		public MarginPadding BarMargins
		{
			get { return _barMargins; }
			set
			{
				// Any negative side throws; zero margins are allowed.
				if (value.Left < 0 || value.Right < 0 || value.Top < 0 || value.Bottom < 0)
				{
					throw new ArgumentOutOfRangeException("BarMargins", "Value of '" + value.ToString() + "' is not valid for 'BarMargins'. 'BarMargins' must be greater than or equal to 0.");
				}

				if (_barMargins != value)
				{
					_barMargins = value;
					HandleChange(ProgressBarChangeType.BarPropertyChanged);
				}
			}
		}

		/// <summary>
		/// Indicates whether the BarMargin should be persisted.
		/// </summary>
		/// <returns>True if value of BarMargin is not default; otherwise potentialy false.</returns>
		protected bool ShouldSerializeBarMargins()
		{
			// Persisted only when the margins differ from MarginPadding.Default.
			return _barMargins != MarginPadding.Default;
		}

		/// <summary>
		/// This property allows the user to set the style of how to fill the bar with gradient or image.
		/// </summary>
		[Category("Bar")]
		[Description("This property allows the user to set the style of how to fill the bar with gradient or image.")]
		public ProgressBarBarFillStyle BarFillStyle
		{
			get { return _barFillStyle; }
			set
			{
				if (_barFillStyle != value)
				{
					_barFillStyle = value;
					HandleChange(ProgressBarChangeType.BarPropertyChanged);
				}
			}
		}

		/// <summary>
		/// Indicates whether the BarFillStyle should be persisted.
		/// </summary>
		/// <returns>True if value of BarFillStyle is not default; otherwise potentialy false.</returns>
		protected virtual bool ShouldSerializeBarFillStyle()
		{
			// Stretched is the default fill style.
			return _barFillStyle != ProgressBarBarFillStyle.Stretched;
		}

		/// <summary>
		/// This property allows the user to set the style of the bar border.
		/// </summary>
		[Category("Bar")]
		[Description("This property allows the user to set the style of the bar border.")]
		public ProgressBarBorderStyle BarBorderStyle
		{
			get { return _barBorderStyle; }
			set
			{
				if (_barBorderStyle != value)
				{
					_barBorderStyle = value;
					HandleChange(ProgressBarChangeType.BarPropertyChanged);
				}
			}
		}

		/// <summary>
		/// Indicates whether the BarBorderStyle should be persisted.
		/// </summary>
		/// <returns>True if value of BarBorderStyle is not default; otherwise potentialy false.</returns>
		protected virtual bool ShouldSerializeBarBorderStyle()
		{
			// Bars have no border by default.
			return _barBorderStyle != ProgressBarBorderStyle.None;
		}

		/// <summary>
		/// This property allows the user to set the color of the bar border.
		/// </summary>
		[Category("Bar")]
		[Description("This property allows the user to set the color of the bar border.")]
		[DefaultValue(typeof(Color), "ControlDark")]
		public Color BarBorderColor
		{
			get { return _barBorderColor; }
			set
			{
				if (_barBorderColor != value)
				{
					_barBorderColor = value;

					// With no bar border the colour is only stored; setting BarBorderStyle later
					// repaints with it.
					if (_barBorderStyle != ProgressBarBorderStyle.None)
					{
						HandleChange(ProgressBarChangeType.BarPropertyChanged);
					}
				}
			}
		}

		/// <summary>
		/// This property allows the user to set the image of the bar.
		/// </summary>
		[Category("Bar")]
		[Description("This property allows the user to set the image of the bar.")]
		[DefaultValue(null)]
		public Image BarImage
		{
			get { return _barImage; }
			set
			{
				if (_barImage != value)
				{
					_barImage = value;
					HandleChange(ProgressBarChangeType.BarPropertyChanged);
				}
			}
		}

		/// <summary>
		/// Transparent color for image of the bar.
		/// </summary>
		[Category("Bar")]
		[Description("Transparent color for image of the bar.")]
		[DefaultValue(typeof(Color), "Transparent")]
		public Color BarImageTransparentColor
		{
			get { return _barImageTransparentColor; }
			set
			{
				if (_barImageTransparentColor != value)
				{
					_barImageTransparentColor = value;
					// Transparent means no colour key. Any other colour is keyed as a
					// single-colour range, so its pixels become see-through in every bar image
					// draw, since all of them pass _imageAttributes.
					if (_barImageTransparentColor == Color.Transparent)
					{
						this._imageAttributes.ClearColorKey();
					}
					else
					{
						this._imageAttributes.SetColorKey(_barImageTransparentColor, _barImageTransparentColor);
					}
					HandleChange(ProgressBarChangeType.BarPropertyChanged);
				}
			}
		}
		#endregion

		#region Marquee properties
		private System.Windows.Forms.Timer _marqueeTimer;
		private int _marqueeBlockCount;
		private int _marqueeWidth;
		private ProgressBarMarqueeStyle _marqueeStyle;

		/// <summary>
		/// The speed of the marquee animation in milliseconds.
		/// </summary>
		[Category("Marquee")]
		[Description("The speed of the marquee animation in milliseconds.")]
		[DefaultValue(100)]
		public int MarqueeAnimationSpeed
		{
			// This maps directly to the timer's Interval in milliseconds; it changes the speed
			// even while the animation is running.
			get { return _marqueeTimer.Interval; }
			set
			{
				if (_marqueeTimer.Interval != value)
				{
					_marqueeTimer.Interval = value;
				}
			}
		}

		/// <summary>
		/// Number of blocks of marquee.
		/// </summary>
		[Category("Marquee")]
		[Description("Number of blocks of marquee.")]
		[DefaultValue(3)]
		public int MarqueeBlockCount
		{
			get { return _marqueeBlockCount; }
			set
			{
				// At least one block; in MarqueeBlocks the marquee is (count-1)*pitch + block
				// width pixels wide.
				if (value < 1)
				{
					throw new ArgumentOutOfRangeException("MarqueeBlockCount", "Value of '" + value.ToString() + "' is not valid for 'MarqueeBlockCount'. 'MarqueeBlockCount' must be greater than or equal to 1.");
				}

				if (_marqueeBlockCount != value)
				{
					_marqueeBlockCount = value;
					HandleChange(ProgressBarChangeType.BarPropertyChanged);
				}
			}
		}

		/// <summary>
		/// Width of the marquee.
		/// </summary>
		[Category("Marquee")]
		[Description("Width of the marquee.")]
		[DefaultValue(20)]
		public int MarqueeWidth
		{
			get { return _marqueeWidth; }
			set
			{
				// Used only by MarqueeContinuous; MarqueeBlocks computes its width from the block
				// settings.
				if (value < 1)
				{
					throw new ArgumentOutOfRangeException("MarqueeWidth", "Value of '" + value.ToString() + "' is not valid for 'MarqueeWidth'. 'MarqueeWidth' must be greater than or equal to 1.");
				}

				if (_marqueeWidth != value)
				{
					_marqueeWidth = value;
					HandleChange(ProgressBarChangeType.BarPropertyChanged);
				}
			}
		}

		/// <summary>
		/// Style of the marquee.
		/// </summary>
		[Category("Marquee")]
		[Description("Style of the marquee.")]
		public ProgressBarMarqueeStyle MarqueeStyle
		{
			get { return _marqueeStyle; }
			set
			{
				if (_marqueeStyle != value)
				{
					_marqueeStyle = value;
					HandleChange(ProgressBarChangeType.BarPropertyChanged);
				}
			}
		}

		/// <summary>
		/// Indicates whether the MarqueeStyle should be persisted.
		/// </summary>
		/// <returns>True if value of MarqueeStyle is not default; otherwise potentialy false.</returns>
		protected virtual bool ShouldSerializeMarqueeStyle()
		{
			// Move is the default marquee style.
			return _marqueeStyle != ProgressBarMarqueeStyle.Move;
		}
		#endregion

		#region Text properties
		private bool _showText;
		private string _textOutputFormat;
		private HorizontalAlignment _textAlignment;

		/// <summary>
		/// Text displayed in the control.
		/// </summary>
		[Category("Text")]
		[Description("Text displayed in the control.")]
		[Browsable(false)]
		public override string Text
		{
			// The value is computed on every read, and assignments are ignored. The format
			// receives {0} = fraction of the range, {1} = Value, {2} = Minimum and {3} = Maximum.
			// For example, 0..200 with Value 50 gives a fraction of 0.25, and a format of
			// "{1}/{3}" gives "50/200". When Minimum equals Maximum the fraction is 1. A null
			// format returns the literal default format string.
			get 
			{
				float percent = 1.0f;

				if (_minimum != _maximum)
				{
					percent = (float)(_value - _minimum) / (float)(_maximum - _minimum);
				}

				if (_textOutputFormat != null)
				{
					return 
						string.Format(_textOutputFormat, percent, _value, _minimum, _maximum);
				}
				else
				{
					return "{0:P0}";
				}
			}
			
			set
			{
			
			}
		}

		/// <summary>
		/// The foreground color used to display text in the control.
		/// </summary>
		[Category("Text")]
		[Description("The foreground color used to display text in the control.")]
		[DefaultValue(typeof(Color), "ControlText")]
		public override Color ForeColor
		{
			get
			{
				return base.ForeColor;
			}
			set
			{
				// Text colour changes only repaint; the cached background stays valid.
				if (base.ForeColor != value)
				{
					base.ForeColor = value;
					HandleChange(ProgressBarChangeType.TextPropertyChanged);
				}
			}
		}

		/// <summary>
		/// The font used to display text in the control.
		/// </summary>
		[Category("Text")]
		[Description("The font used to display text in the control.")]
		[DefaultValue(typeof(Font), "Microsoft Sans Serif; 8,25pt")]
		public override Font Font
		{
			get
			{
				return base.Font;
			}
			set
			{
				// Font changes only repaint; the cached background stays valid.
				if (base.Font != value)
				{
					base.Font = value;
					HandleChange(ProgressBarChangeType.TextPropertyChanged);
				}
			}
		}

		/// <summary>
		/// The format of the text in the control.
		/// </summary>
		[Category("Text")]
		[Description("The format of the text in the control.")]
		[DefaultValue("{0:P0}")]
		public string TextOutputFormat
		{
			get { return _textOutputFormat; }
			set
			{
				// Takes effect through the Text getter on the next paint.
				if (_textOutputFormat != value)
				{
					_textOutputFormat = value;
					HandleChange(ProgressBarChangeType.TextPropertyChanged);
				}
			}
		}

		/// <summary>
		/// The alignment of the text in the control.
		/// </summary>
		[Category("Text")]
		[Description("The alignment of the text in the control.")]
		[DefaultValue(typeof(HorizontalAlignment), "Center")]
		public HorizontalAlignment TextAlignment
		{
			get { return _textAlignment; }
			set
			{
				if (_textAlignment != value)
				{
					_textAlignment = value;
					// Left maps to Near, Center to Center and Right to Far in the shared
					// StringFormat used by DoDrawText.
					switch (_textAlignment)
					{
						case HorizontalAlignment.Left:
						_stringFormat.Alignment = StringAlignment.Near;
						break;

						case HorizontalAlignment.Center:
						_stringFormat.Alignment = StringAlignment.Center;
						break;

						case HorizontalAlignment.Right:
						_stringFormat.Alignment = StringAlignment.Far;
						break;
					}
					HandleChange(ProgressBarChangeType.TextPropertyChanged);
				}
			}
		}

		/// <summary>
		/// This property determines if to display the text in the control.
		/// </summary>
		[Category("Text")]
		[Description("This property determines if to display the text in the control.")]
		[DefaultValue(false)]
		public bool ShowText
		{
			get { return _showText; }
			set
			{
				// When off, OnPaint skips the text step entirely, including any DrawText handler.
				if (_showText != value)
				{
					_showText = value;
					HandleChange(ProgressBarChangeType.TextPropertyChanged);
				}
			}
		}
		#endregion

		#region Properties that hide standart features
		/// <summary>
		/// The background color for the control.
		/// </summary>
		[Browsable(false)]
		public override Color BackColor
		{
			// Assignments are ignored; the background comes from BackgroundColor, the gradient or
			// the image.
			get { return base.BackColor; }
			set { }
		}

		/// <summary>
		/// The background image layout as defined in the ImageLayout enumeration.
		/// </summary>
		[Browsable(false)]
		public override ImageLayout BackgroundImageLayout
		{
			get { return base.BackgroundImageLayout; }
			// Stored on the base control only; DoDrawBackground always stretches the background
			// image over the client rectangle.
			set { base.BackgroundImageLayout = value; }
		}
		#endregion

		#region Helper drawing methods
		/// <summary>
		/// Static drawing objects shared by every instance. GetPen and GetBrush recolour the same
		/// object on each call, so a returned pen or brush is valid only until the next call. Each
		/// caller uses it at once.
		/// </summary>
		internal static Pen _cachedPen = null;
		internal static SolidBrush _cachedSolidBrush = null;
		internal static Bitmap _fakePixel = null;

		/// <summary>
		/// Creates the shared pen on first use or after Dispose has cleared it; otherwise it
		/// changes the existing pen's colour.
		/// </summary>
		internal static Pen GetPen(Color c)
		{
			if (_cachedPen == null)
			{
				_cachedPen = new Pen(c);
			}
			else
			{
				_cachedPen.Color = c;
			}
			return _cachedPen;
		}

		/// <summary>
		/// Creates the shared brush on first use or after Dispose has cleared it; otherwise it
		/// changes the existing brush's colour.
		/// </summary>
		internal static SolidBrush GetBrush(Color c)
		{
			if (_cachedSolidBrush == null)
			{
				_cachedSolidBrush = new SolidBrush(c);
			}
			else
			{
				_cachedSolidBrush.Color = c;
			}
			return _cachedSolidBrush;
		}

		/// <summary>
		/// Draws one pixel by setting the colour of a shared 1x1 bitmap and drawing that bitmap at
		/// (x, y).
		/// </summary>
		internal static void DrawPixel(Graphics gr, Color c, int x, int y)
		{
			if (_fakePixel == null)
			{
				_fakePixel = new Bitmap(1, 1);
			}
			_fakePixel.SetPixel(0, 0, c);

			gr.DrawImage(_fakePixel, x, y);
		}
		#endregion
	}
}
