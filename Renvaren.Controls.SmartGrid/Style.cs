namespace Renvaren.Controls.SmartGrid
{
	using System;
	using System.ComponentModel;
	using System.Drawing;
	using System.Globalization;

	/// <summary>
	/// Look of a group of cells: font, colours, alignment and image placement. Columns name their
	/// styles; the grid keeps them in its Styles collection. A transparent colour or the Default
	/// alignment means "not set here": the grid's colour or the column's alignment is used.
	/// </summary>
	[DesignTimeVisible(false)]
	[ToolboxItem(false)]
	[Designer(typeof(Renvaren.Controls.SmartGrid.Design.StyleDesigner))]
	[TypeConverter(typeof(Renvaren.Controls.SmartGrid.Design.StyleConverter))]
	public class Style : Component
	{
		private string m_name = "";
		private Font m_font;
		private Color m_backColor = Color.Transparent;
		private Color m_foreColor = Color.Transparent;
		private Color m_disabledColor = Color.Transparent;
		private Color m_checkBoxForeColor = Color.Black;
		private Color m_checkBoxBackColor = Color.Transparent;
		private Color m_transparentColor = Color.Transparent;
		private Alignment m_textAlignment = Alignment.Default;
		private Alignment m_imageAlignment = Alignment.Default;
		private ImagePosition m_imagePosition = ImagePosition.Left;
		private bool m_autoTransparent;
		private bool m_autoResize;

		public Style()
		{
			m_font = SmartGrid.DefaultFont;
		}

		/// <summary>
		/// A copy of the style's look, without its name.
		/// </summary>
		public Style(Style style)
		{
			m_font = style.m_font;
			m_backColor = style.m_backColor;
			m_foreColor = style.m_foreColor;
			m_disabledColor = style.m_disabledColor;
			m_checkBoxForeColor = style.m_checkBoxForeColor;
			m_checkBoxBackColor = style.m_checkBoxBackColor;
			m_transparentColor = style.m_transparentColor;
			m_textAlignment = style.m_textAlignment;
			m_imageAlignment = style.m_imageAlignment;
			m_imagePosition = style.m_imagePosition;
			m_autoTransparent = style.m_autoTransparent;
			m_autoResize = style.m_autoResize;
		}

		/// <summary>
		/// Occurs when a property that changes the look is set.
		/// </summary>
		public event EventHandler Changed;

		protected virtual void OnChanged(EventArgs e)
		{
			if (Changed != null)
				Changed(this, e);
		}

		private void SetValue<T>(ref T field, T value)
		{
			if (!object.Equals(field, value))
			{
				field = value;
				OnChanged(EventArgs.Empty);
			}
		}

		/// <summary>
		/// The name the columns use to refer to this style.
		/// </summary>
		[Browsable(false)]
		public string Name
		{
			get { return m_name; }
			set { m_name = value ?? ""; }
		}

		[Category("Appearance")]
		public Font Font
		{
			get { return m_font; }
			set { SetValue(ref m_font, value ?? SmartGrid.DefaultFont); }
		}

		[Category("Appearance"), DefaultValue(typeof(Color), "Transparent")]
		public Color BackColor
		{
			get { return m_backColor; }
			set { SetValue(ref m_backColor, value); }
		}

		[Category("Appearance"), DefaultValue(typeof(Color), "Transparent")]
		public Color ForeColor
		{
			get { return m_foreColor; }
			set { SetValue(ref m_foreColor, value); }
		}

		/// <summary>
		/// Text colour of disabled rows.
		/// </summary>
		[Category("Appearance"), DefaultValue(typeof(Color), "Transparent")]
		public Color DisabledColor
		{
			get { return m_disabledColor; }
			set { SetValue(ref m_disabledColor, value); }
		}

		[Category("CheckBox"), DefaultValue(typeof(Color), "Black")]
		public Color CheckBoxForeColor
		{
			get { return m_checkBoxForeColor; }
			set { SetValue(ref m_checkBoxForeColor, value); }
		}

		[Category("CheckBox"), DefaultValue(typeof(Color), "Transparent")]
		public Color CheckBoxBackColor
		{
			get { return m_checkBoxBackColor; }
			set { SetValue(ref m_checkBoxBackColor, value); }
		}

		[Category("Appearance"), DefaultValue(Alignment.Default)]
		public Alignment TextAlignment
		{
			get { return m_textAlignment; }
			set { SetValue(ref m_textAlignment, value); }
		}

		[Category("Image"), DefaultValue(Alignment.Default)]
		public Alignment ImageAlignment
		{
			get { return m_imageAlignment; }
			set { SetValue(ref m_imageAlignment, value); }
		}

		[Category("Image"), DefaultValue(ImagePosition.Left)]
		public ImagePosition ImagePosition
		{
			get { return m_imagePosition; }
			set { SetValue(ref m_imagePosition, value); }
		}

		/// <summary>
		/// Colour of the image that is drawn transparent; Transparent keys nothing out.
		/// </summary>
		[Category("Image"), DefaultValue(typeof(Color), "Transparent")]
		public Color TransparentColor
		{
			get { return m_transparentColor; }
			set { SetValue(ref m_transparentColor, value); }
		}

		/// <summary>
		/// Takes the transparent colour from the image's top left pixel.
		/// </summary>
		[Category("Image"), DefaultValue(false)]
		public bool AutoTransparent
		{
			get { return m_autoTransparent; }
			set { SetValue(ref m_autoTransparent, value); }
		}

		/// <summary>
		/// Stretches the image to its cell area and scales its width with the screen.
		/// </summary>
		[Category("Image"), DefaultValue(false)]
		public bool AutoResize
		{
			get { return m_autoResize; }
			set { SetValue(ref m_autoResize, value); }
		}

		/// <summary>
		/// The text a cell shows for its value: empty for null, the value formatted in the
		/// current culture otherwise.
		/// </summary>
		public string Format(object data)
		{
			if (data == null || data == DBNull.Value)
				return "";
			IFormattable formattable = data as IFormattable;
			if (formattable != null)
				return formattable.ToString(null, CultureInfo.CurrentCulture);
			return data.ToString();
		}

		public override string ToString()
		{
			return m_name;
		}
	}
}
