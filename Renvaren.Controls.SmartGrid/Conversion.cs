namespace Renvaren.Controls.SmartGrid
{
	using System;
	using System.Collections;
	using System.ComponentModel;
	using System.ComponentModel.Design;
	using System.Drawing;
	using System.Globalization;
	using System.Windows.Forms;

	/// <summary>
	/// Turns the property values of a saved grid layout (SmartGrid.SaveXml) back into values and
	/// writes values in that form. Image lists are referred to by name: in a designer the
	/// existing component of that name, otherwise a new list made once per name.
	/// </summary>
	internal class Conversion
	{
		private readonly ISite m_site;
		private readonly Hashtable m_imageLists = new Hashtable();

		/// <summary>
		/// Called with every font the conversion makes (the designer tracks them).
		/// </summary>
		internal static SmartGrid.DesignTimeCallback DesignTimeCallback;

		public Conversion(ISite site)
		{
			m_site = site;
		}

		/// <summary>
		/// A colour by its name ("Red", "Window") or as hexadecimal ARGB ("ff102030").
		/// </summary>
		public static Color ColorFromString(string s)
		{
			Color c = Color.FromName(s);
			if (c.IsKnownColor)
				return c;
			return Color.FromArgb(int.Parse(s, NumberStyles.HexNumber, CultureInfo.InvariantCulture));
		}

		/// <summary>
		/// "name, size[pt][, style=Bold, Italic]"; without a size 8 points.
		/// </summary>
		public static Font FontFromString(string s)
		{
			string[] parts = s.Split(new char[] { ',' }, 3);
			string name = parts[0].Trim();
			float size = 8f;
			FontStyle style = FontStyle.Regular;
			if (parts.Length > 1)
			{
				string sz = parts[1].Trim();
				int i = 0;
				while (i < sz.Length && (char.IsDigit(sz[i]) || sz[i] == '.'))
					i++;
				size = float.Parse(sz.Substring(0, i), CultureInfo.InvariantCulture);
			}
			if (parts.Length > 2)
			{
				string st = parts[2].Trim();
				int eq = st.IndexOf('=');
				if (eq >= 0)
					st = st.Substring(eq + 1);
				foreach (string one in st.Split(','))
				{
					if (one.Trim().Length > 0)
						style |= (FontStyle)Enum.Parse(typeof(FontStyle), one.Trim());
				}
			}
			Font font = new Font(name, size, style);
			if (DesignTimeCallback != null)
				DesignTimeCallback(font, null);
			return font;
		}

		private static int[] IntsFromString(string s, int count)
		{
			string[] parts = s.Split(',');
			int[] values = new int[count];
			for (int i = 0; i < count; i++)
				values[i] = int.Parse(parts[i].Trim(), CultureInfo.InvariantCulture);
			return values;
		}

		public static Size SizeFromString(string s)
		{
			int[] v = IntsFromString(s, 2);
			return new Size(v[0], v[1]);
		}

		public static Point PointFromString(string s)
		{
			int[] v = IntsFromString(s, 2);
			return new Point(v[0], v[1]);
		}

		public static Rectangle RectangleFromString(string s)
		{
			int[] v = IntsFromString(s, 4);
			return new Rectangle(v[0], v[1], v[2], v[3]);
		}

		/// <summary>
		/// The image list of that name; null for an empty name.
		/// </summary>
		public ImageList GetImageList(string name)
		{
			if (string.IsNullOrEmpty(name))
				return null;
			if (m_imageLists.Contains(name))
				return (ImageList)m_imageLists[name];
			ImageList imageList = null;
			if (m_site != null)
			{
				IReferenceService refs = (IReferenceService)m_site.GetService(typeof(IReferenceService));
				if (refs != null)
					imageList = refs.GetReference(name) as ImageList;
			}
			if (imageList == null)
			{
				imageList = new ImageList();
				imageList.ColorDepth = ColorDepth.Depth32Bit;
				if (m_site != null)
				{
					IContainer container = (IContainer)m_site.GetService(typeof(IContainer));
					if (container != null)
						container.Add(imageList, name);
				}
			}
			m_imageLists[name] = imageList;
			return imageList;
		}

		/// <summary>
		/// Sets the named property from its saved text; unknown names and DBNull are ignored.
		/// </summary>
		public void SetProperty(object obj, string name, object value)
		{
			if (value == DBNull.Value || name == null)
				return;
			PropertyDescriptor pd = TypeDescriptor.GetProperties(obj)[name];
			if (pd == null || pd.IsReadOnly)
				return;
			string s = value as string;
			if (s == null)
			{
				pd.SetValue(obj, value);
				return;
			}
			Type t = pd.PropertyType;
			object result;
			if (t == typeof(string))
				result = s;
			else if (t == typeof(Color))
				result = ColorFromString(s);
			else if (t == typeof(Font))
				result = FontFromString(s);
			else if (t.IsEnum)
				result = Enum.Parse(t, s);
			else if (t == typeof(bool))
				result = bool.Parse(s);
			else if (t == typeof(string[]))
				result = s.Split(',');
			else if (t == typeof(Size))
				result = SizeFromString(s);
			else if (t == typeof(Point))
				result = PointFromString(s);
			else if (t == typeof(Rectangle))
				result = RectangleFromString(s);
			else if (t == typeof(ImageList))
				result = GetImageList(s);
			else
				result = Convert.ChangeType(s, t, CultureInfo.InvariantCulture);
			pd.SetValue(obj, result);
		}

		/// <summary>
		/// The saved text of a value, as the layout writer writes it.
		/// </summary>
		public string Serialize(object value)
		{
			return new Design.SGXmlSerializer().Serialize(value);
		}
	}
}
