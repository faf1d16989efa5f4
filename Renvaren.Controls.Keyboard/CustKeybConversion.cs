/*
 * Turns strings into typed values and assigns them to component properties found by name through
 * TypeDescriptor. SetProperty picks a parser from the property's type, and uses Convert.ChangeType
 * for any type it does not list. Image lists are cached per instance by name, so a repeated name
 * returns the same list. When a site is supplied, image lists are looked up and registered through
 * its services. Fonts built here are also handed to the design-time callback when one was given.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Reflection;
using System.Globalization;
using System.IO;

namespace Renvaren.Controls.Keyboard
{
	///<summary>
	///convert string to desired property value
	///</summary>
	internal class CustKeybConversion
	{
		/// <summary>
		/// Null when the one-argument constructor is used, which turns off the service lookups in
		/// GetImageList.
		/// </summary>
		ISite m_site;
		Hashtable m_htImageLists;
		public CustomKeyboard.DesignTimeCallback m_DesignTimeCallback;


		/// <summary>
		/// Tries a named Color property first, then a SystemColors property, then reads the text as
		/// hexadecimal ARGB, so "Red" gives Color.Red and "FF0000FF" gives opaque blue; anything
		/// else makes int.Parse throw.
		/// </summary>
		public static Color ColorFromString(string sColor)
		{
			PropertyInfo p = typeof(Color).GetProperty(sColor);
			if(p != null) 
				return (Color)p.GetValue(null, null);

			p = typeof(SystemColors).GetProperty(sColor);
			if(p != null)
				return (Color)p.GetValue(null, null);

			return Color.FromArgb(int.Parse(sColor, NumberStyles.HexNumber));
		}//end of ColorFromString
		/// <summary>
		/// Expects start color, end color and FillDirection name separated by commas, e.g.
		/// "White,Blue,Vertical"; fewer than three parts throw IndexOutOfRangeException.
		/// </summary>
		public static GradientColor GradientColorFromString(string sGradientColor)
		{
			string[] s =  sGradientColor.Split(',');
			return new GradientColor(ColorFromString(s[0]), ColorFromString(s[1]), (FillDirection)EnumFromString(typeof(FillDirection),s[2]) );
		}//end of GradientColorFromString
		/// <summary>
		/// Reads "name, size, style=..." with size and style optional: "Arial, 9.75pt, style=Bold"
		/// gives Arial 9.75 bold because the size text is cut at its first letter, and plain
		/// "Arial" gives size 8 regular.
		/// </summary>
		public Font FontFromString(string sFont)
		{
			sFont = sFont.Trim();
			int n = sFont.Length;
			int i = sFont.IndexOf(',');
			if(i < 0) i = n;
			int j = (i < n - 1) ? sFont.IndexOf(',', i+1) : -1;
			if(j < 0) j = n;
			string sName = sFont.Substring(0, i);
			string sSz = (i < n) ? sFont.Substring(i+1, j-(i+1)).Trim() : "8";
			string sStyle = (j < n) ? sFont.Substring(j+1, n-(j+1)).Trim() : ""; 
			n = sSz.Length;
			for(i = 0; i < n; ++i) 
				if(char.IsLetter(sSz[i])) 
					break;
			// Convert.ToSingle uses the invariant culture, so "9.75" reads the same whatever the
			// decimal separator of the current culture is.
			float fSize = Convert.ToSingle(sSz.Substring(0, i).Trim(), CultureInfo.InvariantCulture);
			FontStyle style = FontStyle.Regular;
			if(sStyle.Length > 0 && sStyle.StartsWith("style")) 
			{
				// Searches for '=' from index 5, just past "style"; each comma-separated name
				// after it is OR-ed into the style.
				i = sStyle.IndexOf('=', 5);
				if(i > 0) 
				{
					sStyle = sStyle.Substring(i+1);
					foreach(string s in sStyle.Split(',')) 
						style |= (FontStyle)EnumFromString(typeof(FontStyle), s);
				}
			}
			Font font = new Font(sName, fSize, style);
			if (this.m_DesignTimeCallback != null)
			{
				this.m_DesignTimeCallback(font, null);
			}
			return font;
		}
		public static System.Enum EnumFromString(Type enumType, string sValue)
		{
			return (System.Enum)System.Enum.Parse(enumType, sValue);
		}
		public static string[] StringDataFromString(string sData)
		{
			return (sData.Split(','));
		}
		public static DateTime DateTimeFromString(string sData)
		{
			return Convert.ToDateTime(sData, CultureInfo.InvariantCulture);
		}
		public static Rectangle RectangleFromString(string sRect)
		{
			string[] s = sRect.Split(',');
			return new Rectangle(int.Parse(s[0]), int.Parse(s[1]), int.Parse(s[2]), int.Parse(s[3]));
		}
		public static Size SizeFromString(string sRect)
		{
			string[] s = sRect.Split(',');
			return new Size(int.Parse(s[0]), int.Parse(s[1]));
		}
		public static Point PointFromString(string sRect)
		{
			string[] s = sRect.Split(',');
			return new Point(int.Parse(s[0]), int.Parse(s[1]));
		}
		/// <summary>
		/// Returns null instead of throwing when the text is not valid base64 or not a readable
		/// image.
		/// </summary>
		public static Bitmap ImageFromString(string sImage)
		{
			Bitmap bm = null;
			try
			{
				MemoryStream ms = new MemoryStream(Convert.FromBase64String(sImage));
				bm = new Bitmap(ms);
			}
			catch
			{
			}
			return bm;
		}

		/// <summary>
		/// DBNull values and unknown property names are ignored; every typed branch casts value to
		/// string, so value must be a string there.
		/// </summary>
		public void SetProperty(object obj, string name, object value)
		{
			if(value == DBNull.Value)
				return;
			PropertyDescriptor pd = TypeDescriptor.GetProperties(obj)[name];
			if(pd == null)
				return;

			if(pd.PropertyType == typeof(Color))
				pd.SetValue(obj, ColorFromString((string)value));
			else if(pd.PropertyType == typeof(GradientColor))
				pd.SetValue(obj, GradientColorFromString((string)value));
			else if(pd.PropertyType.IsSubclassOf(typeof(Enum))) 
				pd.SetValue(obj, EnumFromString(pd.PropertyType, (string)value));
			else if(pd.PropertyType == typeof(Font))
				pd.SetValue(obj, FontFromString((string)value));
			else if(pd.PropertyType == typeof(DateTime))
				pd.SetValue(obj, DateTimeFromString((string)value));
			else if(pd.PropertyType == typeof(string[]))
				pd.SetValue(obj, StringDataFromString((string)value));
			else if(pd.PropertyType == typeof(Rectangle))
				pd.SetValue(obj, RectangleFromString((string)value));
			else if(pd.PropertyType == typeof(Size))
				pd.SetValue(obj, SizeFromString((string)value));
			else if(pd.PropertyType == typeof(Point))
				pd.SetValue(obj, PointFromString((string)value));
			else if(pd.PropertyType == typeof(Image))
				pd.SetValue(obj, ImageFromString((string)value));
			else if(pd.PropertyType == typeof(ImageList))
				pd.SetValue(obj, GetImageList((string)value));
			else
				pd.SetValue(obj, Convert.ChangeType(value, pd.PropertyType, CultureInfo.InvariantCulture));		
		}
		public CustKeybConversion(ISite site, CustomKeyboard.DesignTimeCallback _designTimeCallback)
		{
			m_htImageLists = new Hashtable();
			m_site = site;
			this.m_DesignTimeCallback = _designTimeCallback;
		}
		public CustKeybConversion(CustomKeyboard.DesignTimeCallback _designTimeCallback)
		{
			m_htImageLists = new Hashtable();
			this.m_DesignTimeCallback = _designTimeCallback;
		}
		/// <summary>
		/// Null or empty names give null, and a cached name returns its list; with a site, the
		/// reference service is asked for a component of that name, where an ImageList found is
		/// cached and returned and any other component found gives null.
		/// </summary>
		public ImageList GetImageList(string sName)
		{
			if(sName == null || sName == "")
				return null;
			ImageList imageList;
			if(m_htImageLists.Contains(sName))
			{
				imageList = (ImageList)m_htImageLists[sName];
				return imageList;
			}
			if(m_site != null) 
			{
				Type t = Type.GetType("System.ComponentModel.Design.IReferenceService, System, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089");
				object o = m_site.GetService(t);
				if(o != null) 
				{
					MethodInfo method = t.GetMethod("GetReference", new Type[]{typeof(string)});
					object obj = method.Invoke(o, new object[]{sName});
					if(obj != null)
					{
						if (obj is ImageList)
						{
							m_htImageLists.Add(sName, (ImageList)obj);
                            return obj as ImageList;
						}
						return null;
					}
				}//if m_site service different of 0

			}//if site different 0

            // When nothing is found, a new 32-bit list is cached under the name and added to the
            // site's container under the same name.
            imageList = new ImageList();			
			m_htImageLists.Add(sName, imageList);
			imageList.ColorDepth = ColorDepth.Depth32Bit;
			if(m_site != null) 
			{
				IContainer container = (IContainer)m_site.GetService(typeof(IContainer));
				if(container != null)
					container.Add(imageList, sName);
			}//if m_site
			return imageList;
		}




	}
	/// <summary>
	/// Default is an alias for None with the same value, zero.
	/// </summary>
	public enum SkinType
	{
		None,
		Default = None,
		VistaStyle,
		Skin,
		Gradient
	}
}
