namespace Renvaren.Controls.Keyboard {
	using System;
	using System.ComponentModel;
	using System.Runtime.CompilerServices;
	using System.Windows.Forms;
	using System.Drawing;




	/// <summary>
	/// Represent the component of the keyboard. Where the user can change the design of the given key.
	/// </summary>
	[ToolboxItem(false),DesignTimeVisible(false)]
	public class KeyDescriptor : Component {
		internal IParentControl m_Parent;

		private bool		m_Pressed;
		private string		m_Name;
		private string		m_KeyText;
		private Keys		m_Keys;
		private string		m_Text;
		private bool		m_Enabled;
		private Color		m_BackColor,
							m_ForeColor,
							m_SelectedBackColor,
							m_SelectedForeColor;
		private Font		m_Font;
		private StringFormat m_TextFormat;
		private Alignment   m_TextAlignment;
		private Rectangle	m_ToughBounds,
							m_Bounds;
		private BorderStyle	m_BorderStyle;
		private Color		m_BorderColor;
		private float		m_BorderWidth;
		private bool		m_IsFunctionKey;
		private bool		m_IsIrregularKey;
		private int			m_ToughMargin;
		private KeyDataSource m_KeyValueSource;
		private GradientColor m_GradientBackColor;
		private GradientColor m_PressedGradientBackColor;
		private GradientColor m_DisabledGradientBackColor;
		internal static int m_VgaOffset = 1;
		internal static SizeF m_ScaleFactor = new SizeF(1,1);

		public enum KeyDataSource
		{
			KeyText,	
			Keys,
			// The names GEO mobile's designer code uses for the same two sources.
			Text = KeyText,
			KeysValue = Keys,
		};

		
		internal event RefreshKeyRequiredEventHandler RefreshKeyRequired; 

		/// <summary>
		/// Raises the refresh required event.
		/// </summary>
		protected virtual void OnRefreshKeyRequired() {
			if (RefreshKeyRequired != null) {
				RefreshKeyRequired(this,new KeyDescriptorEventArgs(this));
			}
		}

		/// <summary>
		/// Gets or sets the gradient back color.
		/// </summary>
		[Description("Specify a gradient back colors.")]
		[Browsable(true), Category("Gradient")]
		public GradientColor GradientBackColor {
			get{return m_GradientBackColor;}
			set{
				m_GradientBackColor = value;
				Invalidate();
			}
		}

		/// <summary>
		/// Indicates whether to save the gradient back color of the key.
		/// </summary>
		/// <returns>Returns false if the gradient is the default light gray to dark gray vertical gradient.</returns>
		protected virtual bool ShouldSerializeGradientBackColor() {
			return ((m_GradientBackColor.StartColor.ToArgb() != Color.LightGray.ToArgb() ||
				m_GradientBackColor.EndColor.ToArgb() != Color.DarkGray.ToArgb() || 
				m_GradientBackColor.FillDirection != FillDirection.Vertical));
		}

		/// <summary>
		/// Resets the gradient back color of the key to the default light gray to dark gray vertical gradient.
		/// </summary>
		public virtual void ResetGradientBackColor() {
			GradientBackColor = new GradientColor(Color.LightGray,Color.DarkGray,FillDirection.Vertical);
		}

		/// <summary>
		/// Gets or sets the pressed gradient back color.
		/// </summary>
		[Description("Specify a pressed gradient back colors.")]
		[Browsable(true), Category("Gradient")]
		public GradientColor PressedGradientBackColor {
			get{return m_PressedGradientBackColor;}
			set{
				m_PressedGradientBackColor = value;
				Invalidate();
			}
		}

		/// <summary>
		/// Indicates whether to save the pressed gradient back color of the key.
		/// </summary>
		/// <returns>Returns false if the pressed gradient cannot be drawn.</returns>
		protected virtual bool ShouldSerializePressedGradientBackColor() {
			return (m_PressedGradientBackColor.CanDraw());
		}

		/// <summary>
		/// Resets the pressed gradient back color of the key to an empty gradient.
		/// </summary>
		public virtual void ResetPressedGradientBackColor() {
			PressedGradientBackColor = new GradientColor();
		}

		/// <summary>
		/// Gets or sets the disabled gradient back color.
		/// </summary>
		[Description("Specify a disabled gradient back colors.")]
		[Category("Gradient")]
		[Browsable(true)]
		public GradientColor DisabledGradientBackColor {
			get{return m_DisabledGradientBackColor;}
			set{
				m_DisabledGradientBackColor = value;
				Invalidate();
			}
		}

		/// <summary>
		/// Indicates whether to save the disabled gradient back color of the key.
		/// </summary>
		/// <returns>Returns false if the gradient is the default light gray to dark gray vertical gradient.</returns>
		protected virtual bool ShouldSerializeDisabledGradientBackColor() {
			return ((m_DisabledGradientBackColor.StartColor.ToArgb() != Color.LightGray.ToArgb() ||
				m_DisabledGradientBackColor.EndColor.ToArgb() != Color.DarkGray.ToArgb() || 
				m_DisabledGradientBackColor.FillDirection != FillDirection.Vertical));
		}

		/// <summary>
		/// Resets the disabled gradient back color of the key to the default light gray to dark gray vertical gradient.
		/// </summary>
		public virtual void ResetDisabledGradientBackColor() {
			DisabledGradientBackColor = new GradientColor(Color.LightGray,Color.DarkGray,FillDirection.Vertical);
		}

		/// <summary>
		/// Gets or sets the text of the key.
		/// </summary>
		[Category("Appearance")]
		[Description("The label of the key, when the skin is turned off.")]
		[Browsable(true)]
		public string Text {
			get {return m_Text;}
			set {
				if (m_Text != value) {
					m_Text = value;
					if (Environment.OSVersion.Platform != PlatformID.WinCE)
						Invalidate();
				}
			}
		}

		/// <summary>
		/// Indicates whether to save the text property.
		/// </summary>
		/// <returns>Always returns true.</returns>
		protected virtual bool ShouldSerializeText() {
			return (true);
		}

		/// <summary>
		/// Gets or sets the Value source of the key. Keytext or Keys.
		/// </summary>
		[Category("Data"), Localizable(true)]
		[Browsable(true)]
		[Description("The source of the key value.")]
		public KeyDataSource KeyValueSource {
			get{
				return m_KeyValueSource;       
			}
			set{
				m_KeyValueSource = value;
			}
		}		
		
		/// <summary>
		/// Gets or Sets the state of the button.
		/// </summary>
		internal bool Pressed {
			get {return m_Pressed;}
			set {
				if (m_Pressed != value) {
					m_Pressed = value;
				}
			}
		}

		internal uint[] Value {
			get {
				return GetValue();
			}
		}
		/// <summary>
		/// Gets or Sets the logical name of the key.
		/// </summary>
		[Description("The name of the KeyDescriptor."),
		Browsable(true), Category("Appearance")]
		public string Name {
			get {return m_Name;}
			set {m_Name = value;}
		}

		/// <summary>
		/// Gets or Sets the value of the key.
		/// </summary>
		[Description("The Keys text value."),
		Browsable(true), Category("Data")]
		public string KeyText {
			get {return m_KeyText;}
			set {
				if (m_KeyText != value) {
					m_KeyText = value;
					if (m_Text != null && m_Text.Length == 0) {
						m_Text = value;
					}
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Indicates whether to save the KeyText property.
		/// </summary>
		/// <returns>Always returns true.</returns>
		protected virtual bool ShouldSerializeKeyText() {
			return (true);
		}
		/// <summary>
		/// Gets or Sets the value of the key.
		/// </summary>
		[Browsable(true), Category("Data"),
		Description("The Keys value.")]
		public Keys Keys {
			get {return m_Keys;}
			set {
				if (m_Keys != value) {
					m_Keys = value;
					m_KeyText = m_Keys.ToString();
					if (m_Text != null && m_Text.Length == 0) {
						m_Text = m_KeyText;
					} 
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Sets the result of the Keys property.
		/// </summary>
		/// <returns>Returns false if the Keys value is Keys.None</returns>
		protected virtual bool ShouldSerializeKeys() {
			return (m_Keys != Keys.None);
		}

		/// <summary>
		/// Gets or sets the back color of the key.
		/// </summary>
		[Browsable(true), Description("Back color of the key."),
		Category("Appearance")]
		public Color BackColor {
			get {return m_BackColor;}
			set {
				m_BackColor = value;
				Invalidate();
			}
		}

		/// <summary>
		/// Indicates whether to save the back color of the key.
		/// </summary>
		/// <returns>Returns false if the back color is white.</returns>
		protected virtual bool ShouldSerializeBackColor() {
			return (!m_BackColor.Equals(Color.White));
		}

		/// <summary>
		/// Gets or sets the fore color of the key.
		/// </summary>
		[Description("Fore color of the key."),
		Browsable(true), Category("Appearance")]
		public Color ForeColor {
			get {return m_ForeColor;}
			set {
				m_ForeColor = value;
				Invalidate();
			}
		}

		/// <summary>
		/// Indicates whether to save the fore color of the key.
		/// </summary>
		/// <returns>Returns false if the fore color is black.</returns>
		protected virtual bool ShouldSerializeForeColor() {
			return (!m_ForeColor.Equals(Color.Black));
		}

		/// <summary>
		/// Gets or Sets the back color of the selected key.
		/// </summary>
		[Browsable(true)]
		[Category("Appearance"),
		Description("Back color of the selected key.")]
		public Color SelectedBackColor {
			get {return m_SelectedBackColor;}
			set {
				m_SelectedBackColor = value;
				Invalidate();
			}
		}

		/// <summary>
		/// Sets the result of the selected back color property.
		/// </summary>
		/// <returns>Returns false if the selected back color value is White.</returns>
		protected virtual bool ShouldSerializeSelectedBackColor() {
			return (!m_SelectedBackColor.Equals(Color.White));
		}

		/// <summary>
		/// Gets or Sets the fore color of the selected key.
		/// </summary>
		[Browsable(true),
		Category("Appearance"),
		Description("Fore color of the selected key.")]
		public Color SelectedForeColor {
			get {return m_SelectedForeColor;}
			set {
				m_SelectedForeColor = value;
				Invalidate();
			}
		}
		
		/// <summary>
		/// Sets the result of the selected fore color property.
		/// </summary>
		/// <returns>Returns false if the selected fore color value is Blue.</returns>
		protected virtual bool ShouldSerializeSelectedForeColor() {
			return (!m_SelectedForeColor.Equals(Color.Blue));
		}

		/// <summary>
		/// Gets or Sets the font of the key.
		/// </summary>
		[Browsable(true),
		Category("Appearance"),
		Description("The font used to display text in the control.")]
		public Font Font {
			get {return m_Font;}
			set {
				m_Font = value;
				Invalidate();
			}
		}

		/// <summary>
		/// Gets the text format.
		/// </summary>
		[Category("Appearance"),
		Browsable(false),
		Description("The string format used to display text in the control.")]
		public StringFormat TextFormat {
			get {return m_TextFormat;}
		}

		/// <summary>
		/// Gets or sets the location of the text alignment.
		/// </summary>
		[Browsable(true), Category("Appearance"),
		Description("The text's alignment.")]
		public Alignment TextAlignment {
			get {return m_TextAlignment;}
			set {
				m_TextAlignment = value;
				OnTextAlignmentChanged();
				Invalidate();
			}
		}
		/// <summary>
		/// Gets or sets the value indicating the key can respond to user interaction.
		/// </summary>
		[Browsable(true), Category("Behaviour"),
		Description("Gets or sets a value indicating whether the control can respond to user interaction.")]
		public bool Enabled {
			get {return m_Enabled;}
			set {
				m_Enabled = value;
				Invalidate();
			}
		}

		private void OnTextAlignmentChanged() {
			switch(m_TextAlignment) {
				case Alignment.TopLeft:
					m_TextFormat.LineAlignment = StringAlignment.Near;
					m_TextFormat.Alignment = StringAlignment.Near;
				break;
				case Alignment.TopCenter:
					m_TextFormat.LineAlignment = StringAlignment.Near;
					m_TextFormat.Alignment = StringAlignment.Center;
				break;

				case Alignment.TopRight:
					m_TextFormat.LineAlignment = StringAlignment.Near;
					m_TextFormat.Alignment = StringAlignment.Far;
				break;
				
				case Alignment.MiddleLeft:
					m_TextFormat.LineAlignment = StringAlignment.Center;
					m_TextFormat.Alignment = StringAlignment.Near;
				break;

				case Alignment.MiddleCenter:
					m_TextFormat.LineAlignment = StringAlignment.Center;
					m_TextFormat.Alignment = StringAlignment.Center;
				break;

				case Alignment.MiddleRight:
					m_TextFormat.LineAlignment = StringAlignment.Center;
					m_TextFormat.Alignment = StringAlignment.Far;
				break;

				case Alignment.BottomLeft:
					m_TextFormat.LineAlignment = StringAlignment.Far;
					m_TextFormat.Alignment = StringAlignment.Near;
				break;

				case Alignment.BottomCenter:
					m_TextFormat.LineAlignment = StringAlignment.Far;
					m_TextFormat.Alignment = StringAlignment.Center;
				break;

				case Alignment.BottomRight:
					m_TextFormat.LineAlignment = StringAlignment.Far; 
					m_TextFormat.Alignment = StringAlignment.Far;
				break;
			}
		}
		
		/// <summary>
		/// Gets or Sets the backtolerance area of the key.
		/// </summary>
		internal Rectangle ToughBounds {
			get {
				if (m_ScaleFactor.Width == 1 && m_ScaleFactor.Height == 1)
					return m_ToughBounds;
				else {
					Rectangle bounds = new Rectangle((int)((float)m_ToughBounds.X * m_ScaleFactor.Width), (int)((float)m_ToughBounds.Y * m_ScaleFactor.Height), (int)((float)m_ToughBounds.Width * m_ScaleFactor.Width), (int)((float)m_ToughBounds.Height * m_ScaleFactor.Height));
					return bounds;
				}
			}
			set {
				m_ToughBounds = value;
			}
		}

		/// <summary>
		/// Gets or Sets the bounds of the key.
		/// </summary>
		[Browsable(true), Category("Bounds"),
		Description("The Bounds of the key.")]
		public Rectangle Bounds {
			get {
				if (m_ScaleFactor.Width == 1 && m_ScaleFactor.Height == 1)
					return m_Bounds;
				else {
					Rectangle bounds = new Rectangle((int)((float)m_Bounds.X * m_ScaleFactor.Width), (int)((float)m_Bounds.Y * m_ScaleFactor.Height), (int)((float)m_Bounds.Width * m_ScaleFactor.Width), (int)((float)m_Bounds.Height * m_ScaleFactor.Height));
					return bounds;
				}
			}
			set {
				m_Bounds = value;
				Invalidate();
			}
		}



		/// <summary>
		/// Gets or Sets the Border style of the key.
		/// </summary>
		[Description("The border's style."),
		Browsable(true),Category("Bounds")]
		public BorderStyle BorderStyle{
			get {return m_BorderStyle;}
			set {
				m_BorderStyle = value;
				Invalidate();
			}
		}

		/// <summary>
		/// Indicates whether to save the result  of the border style property.
		/// </summary>
		/// <returns>Returns false if the BorderStyle is equal to FixedSingle</returns>
		protected virtual bool ShouldSerializeBorderStyle() {
			return (!m_BorderStyle.Equals(BorderStyle.FixedSingle));
		}

		/// <summary>
		/// Gets or Sets the border color.
		/// </summary>
		[Description("Border's color."),Browsable(true),
		Category("Bounds")]
		public Color BorderColor {
			get {return m_BorderColor;}
			set {
				m_BorderColor = value;
				Invalidate();
			}
		}

		/// <summary>
		/// Indicates whether to save the result of the border color property.
		/// </summary>
		/// <returns>Returns false if the border color property is Black.</returns>
		protected virtual bool ShouldSerializeBorderColor() {
			return (!m_BorderColor.Equals(Color.Black));
		}

		/// <summary>
		/// Gets or Sets th border width.
		/// </summary>
		[Browsable(true),
		Category("Bounds"),
		Description("Specifies the border's width.")]
		public float BorderWidth {
			get {return m_BorderWidth * m_ScaleFactor.Width;}
			set {
				m_BorderWidth = value;
				Invalidate();
			}
		}

		/// <summary>
		/// Indicates whether to save the result of the border width property.
		/// </summary>
		/// <returns>Returns false if the border width property is equal to 1.</returns>
		protected virtual bool ShouldSerializeBorderWidth() {
			return (m_BorderWidth != 1);
		}

		/// <summary>
		/// Gets or Sets the if a key is a FunctionKey.
		/// </summary>
		[Browsable(true),Category("Behaviour"),
		Description("Indicates whether the key is a Function Key.")]
		public bool IsFunctionKey {
			get {return m_IsFunctionKey;}
			set {m_IsFunctionKey = value;}
		}

		/// <summary>
		/// Indicates whether to save the result of the IsFunctionKey property.
		/// </summary>
		/// <returns>Returns false if the IsFunctionKey property is false.</returns>
		protected virtual bool ShouldSerializeIsFunctionKey() {
			return (m_IsFunctionKey);
		}

		/// <summary>
		/// Gest or Sets a value if the key is an irregular Key.(e.g.:cancel button)
		/// </summary>
		[Browsable(true),
		Description("Indicates whether the key is an irregular Key. (E.g.: Cancel button)"),
		Category("Behaviour")]
		public bool IsIrregularKey {
			get {return m_IsIrregularKey;}
			set {m_IsIrregularKey = value;}
		}

		/// <summary>
		/// Indicates whether to save the result of the IsIrregularKey property.
		/// </summary>
		/// <returns>Returns false if the IsIrregularKey property is false.</returns>
		protected virtual bool ShouldSerializeIsIrregularKey() {
			return (m_IsIrregularKey);
		}

		/// <summary>
		/// Gets or Sets the tough margin.
		/// </summary>
		[Category("Appearance"),
		Browsable(true),Description("Tough margin.")]
		public int ToughMargin {
			get {
				return (int)((float)m_ToughMargin * m_ScaleFactor.Width);
			}
			set {
				if (this.Bounds.Width > value && this.Bounds.Height > value) {
					m_ToughMargin = value;
					OnToughMarginChanged();
					this.Invalidate();
				}
			}
		}

		private void OnToughMarginChanged() {
			m_ToughBounds = m_Bounds;
			m_ToughBounds.Inflate(m_ToughMargin,m_ToughMargin);
		}

		/// <summary>
		/// Inicates whether to save the result of the ToughMargin property.
		/// </summary>
		/// <returns>Returns false if the ToughMargin is zero.</returns>
		protected virtual bool ShouldSerializeToughMargin() {
			return (m_ToughMargin != 0);
		}

		/// <summary>
		/// Constructor
		/// </summary>
		public KeyDescriptor() {
			m_Pressed = false;
			m_Name = string.Empty;
			m_Text = string.Empty;
			m_KeyText = string.Empty;
			m_Font = new Font("Arial",10,FontStyle.Regular);
			m_BorderWidth = 1;

			m_IsIrregularKey = false;
			m_IsFunctionKey = false;
			this.Enabled = true;
			m_TextFormat = new StringFormat();
			m_TextFormat.Alignment = StringAlignment.Center;
			m_TextFormat.LineAlignment = StringAlignment.Center;
			m_TextAlignment = Alignment.MiddleCenter;

			m_BackColor = Color.White;
			m_ForeColor = Color.Black;
			m_SelectedBackColor = Color.White;
			m_SelectedForeColor = Color.Blue;

			m_BorderStyle = BorderStyle.FixedSingle;
			m_BorderColor = Color.Black;
			m_ToughMargin = 0;
			m_Keys = Keys.None;
			m_GradientBackColor = new GradientColor(Color.LightGray,Color.DarkGray,FillDirection.Vertical);
			m_PressedGradientBackColor = new GradientColor();
			m_DisabledGradientBackColor = new GradientColor(Color.LightGray,Color.DarkGray,FillDirection.Vertical);
		}

		/// <summary>
		/// Disposes the key.
		/// </summary>
		/// <param name="disposing">True to release the font and the text format.</param>
		protected override void Dispose(bool disposing) {
			if (disposing) {
				if (m_Font != null) {
					m_Font.Dispose();
					m_Font = null;
				}
				if (m_TextFormat != null) {
					m_TextFormat.Dispose();
					m_TextFormat = null;
				}
			}
			base.Dispose(disposing);
		}
		
		/// <summary>
		/// This function can be used to get a string representation of this object.
		/// </summary>
		/// <returns>Returns with this object's string representation.</returns>
		public override string ToString() {
			if (Name != null && Name.Length > 0) {
				return Name;
			} else if (KeyText != null && KeyText.Length > 0) {
				return KeyText;
			} else {
				return base.ToString ();
			}
		}

		private uint[] GetValue() {			
			switch(m_KeyValueSource) {
				case KeyDataSource.Keys:
					uint keysValue = (uint)((int)Keys);
					return new uint[] { keysValue };
				case KeyDataSource.KeyText:
				default:
					if (KeyText == null) {
						return new uint[0];
					}
		
					char[] arSource = KeyText.ToCharArray();
					uint[] ar = new uint[ arSource.Length ];
					for( int i = 0; i < arSource.Length; i++) 
						ar[i] = arSource[i];

					return ar;
			}
		}

		internal void Invalidate() {
			OnRefreshKeyRequired();
		}

		private void Refresh() {
			if (m_Parent != null)
				m_Parent.ForceRefresh();
			else
				Invalidate();
		}
	}
}
