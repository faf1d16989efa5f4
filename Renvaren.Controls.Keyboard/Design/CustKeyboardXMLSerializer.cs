/*
 * Writes a keyboard control to XML. It walks the control's browsable, designer-visible properties
 * through TypeDescriptor, then each object in its KeyboardLayouts list, then the key descriptors
 * under each layout. Property values become text through Serialize, which converts colors, fonts,
 * geometry and images. Serialize also records each ImageList it meets in the shared ImageLists
 * list and names unnamed ones with a counter. Because image lists are only collected while
 * properties are written, the ImageList elements have to come after the control and layout
 * elements. Images are stored as base64 PNG data.
 */
using System;
using System.IO;
using System.Xml;
using System.Drawing;
using System.Reflection;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Text;
using System.Windows.Forms;
using System.Globalization;
using System.Drawing.Imaging;
using System.ComponentModel.Design.Serialization;
using System.Threading;
namespace Renvaren.Controls.Keyboard.Design
{
	/// <summary>
	/// Helper class for XmlSerialization
	/// </summary>
	internal class CustKeyboardXMLSerializer
	{
		//============================================================================
		/// <summary>
		/// Write control to file.
		/// </summary>
		//============================================================================
		public static void SaveXml(string fileName, System.Windows.Forms.Control aControl)
		{
		XmlTextWriter aWriter = new XmlTextWriter(fileName, System.Text.Encoding.UTF8);
		aWriter.Formatting= Formatting.Indented;

		// WriteStartDocument(true) writes the XML declaration marked standalone. This overload
		// adds the DSCustomKeyboard root around the CustomKeyboard element, while the XmlWriter
		// overload writes only CustomKeyboard into whatever the caller has open.
		aWriter.WriteStartDocument(true);

		aWriter.WriteStartElement("DSCustomKeyboard");
		aWriter.WriteAttributeString("xmlns", "http://www.keyboarddesigner.example/schemas/DSCustomKeyboard.xsd");

			// A new serializer for each save, so the collected image lists and the unnamed-list
			// counter start fresh.
			CustKeyboardXMLSerializer ser = new CustKeyboardXMLSerializer();
			ser.XmlSerialize(aWriter, aControl);

		aWriter.WriteEndElement();
		aWriter.Flush();
		aWriter.Close();
		}

		//============================================================================
		/// <summary>
		/// Write control to writer
		/// </summary>
		//============================================================================
		public static void SaveXml(XmlWriter writer, System.Windows.Forms.Control aControl)
		{		
			// This is also a fresh instance, so image lists gathered by an earlier save are not
			// written again.
			CustKeyboardXMLSerializer ser = new CustKeyboardXMLSerializer();
			ser.XmlSerialize(writer, aControl);
		}



		//============================================================================
		/// <summary>
		/// Unique number for Unnamed Images
		/// </summary>
		//============================================================================
		int m_ILUnique = 1;


		//============================================================================
		/// <summary>
		/// Image lists referenced by the serialized properties.
		/// </summary>
		//============================================================================

		internal List<ImageList> ImageLists;

		//============================================================================
		/// <summary>
		/// Constructor.
		/// </summary>
		//============================================================================
		public CustKeyboardXMLSerializer()
		{
			// The list starts empty and is filled only by Serialize when a property value is an
			// ImageList. XmlSerialize writes one ImageList element per entry after the layouts.
			ImageLists = new List<ImageList>();
		}
        //============================================================================
        /// <summary>
        /// Writes the control, its layouts and the referenced image lists.
        /// </summary>
        //============================================================================
        public void  XmlSerialize(XmlWriter writer, System.Windows.Forms.Control aControl)
		{
			// The thread culture is set to invariant so that value.ToString() and the
			// string.Format calls in Serialize write numbers the same way on every machine, for
			// example a float as 1.5 rather than 1,5. The finally block restores the caller's
			// culture even if writing throws.
			CultureInfo oldCulture = Thread.CurrentThread.CurrentCulture;

			Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture;

			try
			{
				writer.WriteStartElement("CustomKeyboard");				
					
				// Control properties and layout properties can both add image lists, so the
				// ImageList loop has to stay after them.
				SaveMyProperties(writer, aControl);

				// KeyboardLayouts is read by reflection and treated as an IList, and each entry
				// gets its own Layout element.
				IList aLayouts = (IList)((ReflectionHelper.GetPropertyValue(aControl, "KeyboardLayouts")));

				for (int i = 0; i < aLayouts.Count; i++)
				{
					writer.WriteStartElement("Layout");
					SaveLayoutProperties(writer, aLayouts[i]);				
					writer.WriteEndElement();
				}

				foreach (ImageList aImageList in ImageLists)
				{
					writer.WriteStartElement("ImageList");					
					// Serialize gives every collected list a site and returns its Site.Name as the
					// property value, so property references and ImageList elements match by this
					// name.
					writer.WriteAttributeString("Name",  aImageList.Site.Name);				
					writer.WriteAttributeString("ImageSize", Serialize(aImageList.ImageSize));				
				
					// Images are read through TypeDescriptor. Each entry may be a wrapper with an
					// Image property, public or not, or an Image itself, so the property is tried
					// first and a cast is the fallback.
					IList aILImages = TypeDescriptor.GetProperties(aImageList)["Images"].GetValue(aImageList) as IList;
					foreach (object img in aILImages)
					{
						Image image=null;
						PropertyInfo prop = img.GetType().GetProperty("Image", BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic);
						if (prop!=null)
						{
							image = prop.GetGetMethod(true).Invoke(img, null) as Image;
						}
						if (image==null)
						{
							image = img as Image;
						}
						writer.WriteStartElement("Image");
						writer.WriteAttributeString("Data",  SerializeImage(image));				
						writer.WriteEndElement();
					}
					writer.WriteEndElement();
				}		
			}
			finally
			{
				Thread.CurrentThread.CurrentCulture = oldCulture;
			}
		}

		//============================================================================
		/// <summary>
		/// Serialize Keyboard layout
		/// </summary>
		//============================================================================
		private void SaveLayoutProperties(XmlWriter writer, object data)
		{	
			object dataObject = data;

			// Only browsable, designer-visible properties are considered, and of those only the
			// ones whose ShouldSerializeValue returns true are written.
			foreach (PropertyDescriptor aProp in TypeDescriptor.GetProperties(dataObject, new Attribute[] { BrowsableAttribute.Yes, DesignerSerializationVisibilityAttribute.Visible }))
			{
				object aValue = aProp.GetValue(data);
				if (aProp.ShouldSerializeValue(data))
				{
					// An Image value gets its own Image element with the data inline. Every other
					// value becomes a Property element holding the text from Serialize.
					if (aValue is Image) 
					{
						writer.WriteStartElement("Image");
						writer.WriteAttributeString("Name",  aProp.Name);				
						writer.WriteAttributeString("Data",  SerializeImage(aValue as Image));															
						writer.WriteEndElement();
					} 
					else
					{							
						writer.WriteStartElement("Property");
						writer.WriteAttributeString("Name",  aProp.Name);				
						writer.WriteAttributeString("Value",  Serialize(aValue));					
						writer.WriteEndElement();
					} 
				}
			}

			//serialize keydescriptors				
			IList keyDescriptors = ((IList)ReflectionHelper.GetPropertyValue(data, "KeyDescriptors"));
			// Each entry of the layout's KeyDescriptors list becomes a KeyDescriptor element with
			// Property children, written after the layout's own properties.
			foreach (object aDescriptor in keyDescriptors)
			{			
				writer.WriteStartElement("KeyDescriptor");
				SaveKeyDescriptorProperties(writer, aDescriptor);
				writer.WriteEndElement();
			}						
		}

		//============================================================================
		/// <summary>
		/// Serialize Key
		/// </summary>
		//============================================================================
		private void SaveKeyDescriptorProperties(XmlWriter writer, object data)
		{
			object dataObject = data;
			// Same filter as for layouts but with no Image case, so an image-valued key property
			// goes through Serialize, which also encodes it as base64 PNG.
			foreach (PropertyDescriptor aProp in TypeDescriptor.GetProperties(dataObject, new Attribute[] { BrowsableAttribute.Yes, DesignerSerializationVisibilityAttribute.Visible }))
			{
				object aValue = aProp.GetValue(data);
				if (aProp.ShouldSerializeValue(data))
				{
					writer.WriteStartElement("Property");
					writer.WriteAttributeString("Name",  aProp.Name);				
					writer.WriteAttributeString("Value",  Serialize(aValue));					
					writer.WriteEndElement();									
				}
			}

		}

		//============================================================================
		/// <summary>
		/// Serializes the properties of the keyboard control.
		/// </summary>
		//============================================================================
		private void SaveMyProperties(XmlWriter writer, System.Windows.Forms.Control aControl)
		{
			Control aObject = aControl;

			foreach (PropertyDescriptor aProp in TypeDescriptor.GetProperties(aObject, new Attribute[] { BrowsableAttribute.Yes, DesignerSerializationVisibilityAttribute.Visible }))
			{
				object aValue = aProp.GetValue(aControl);
				// Unlike layouts and keys, null values are skipped here as well as default ones.
				if (aValue != null && aProp.ShouldSerializeValue(aControl))
				{
					writer.WriteStartElement("Property");
					writer.WriteAttributeString("Name",  aProp.Name);				
					writer.WriteAttributeString("Value",  Serialize(aValue));					
					writer.WriteEndElement();
				}
			}
		}

		/// <summary>
		/// Converts a value to string.
		/// </summary>
		/// <param name="value">Object to convert.</param>
		/// <returns>Serialized string.</returns>
		public string Serialize(object value)
		{
		    if (value == null || value == DBNull.Value)
				return null;

			if (value is Color)
			{
				Color aColor = (Color)value;
				// Color.Name gives a known color's name, such as Red, and the hex ARGB for other
				// colors, such as ff102030.
				return aColor.Name;
			}
			if (ReflectionHelper.IsType(value, "GradientColor"))
			{
				// The type is matched by name through ReflectionHelper. The text is start color
				// name, end color name and FillDirection text, comma separated.
				return string.Format("{0},{1},{2}", ((Color)ReflectionHelper.GetPropertyValue(value, "StartColor")).Name, ((Color)ReflectionHelper.GetPropertyValue(value, "EndColor")).Name, ReflectionHelper.GetPropertyValue(value, "FillDirection"));
			}
			if (value is Font)
			{
				Font aFont = (Font)value;
				// For example "Arial, 8.25pt, style=Bold".
				return string.Format(CultureInfo.InvariantCulture, "{0}, {1}pt, style={2}", ((Font)value).Name, ((Font)value).SizeInPoints, ((Font)value).Style);
			}
			if (value is String[])
			{
				string[] aStrings = (string[])value;
				return string.Join(",", aStrings);
			}
			if (value is Rectangle)
			{
				Rectangle aRect = (Rectangle)value;
				// For example a rectangle at 10,20 sized 30 by 40 gives "10,20,30,40".
				return string.Format("{0},{1},{2},{3}", aRect.X, aRect.Y, aRect.Width, aRect.Height);
			}
			if (value is Point)
			{
				Point aPoint = (Point)value;
				return string.Format("{0},{1}", aPoint.X, aPoint.Y);
			}
			if (value is Size)
			{
				Size aSize = (Size)value;
				return string.Format("{0},{1}", aSize.Width, aSize.Height);
			}
			if (value is Image)
			{
				return SerializeImage((Image)value);
			}
			if (value is ImageList)
			{
				ImageList aImageList = value as ImageList;
				ISite aSite = aImageList.Site;

				// The list is kept free of duplicates, so a list referenced by several properties
				// is written once.
				if (!ImageLists.Contains(aImageList)) {
					ImageLists.Add(aImageList);
				}
				if (aSite == null || aSite.Name == null || aSite.Name == "")
				{
					// An unnamed list is named "imageList" plus the counter, and a clash with an
					// already collected name moves to the next number. For example, with the
					// counter at 1 and imageList1 taken, the list becomes imageList2 and the
					// counter ends at 3.
					string sImageListName = "imageList" + m_ILUnique;
					m_ILUnique++;
					foreach (ImageList il in ImageLists)
					{
						if (il.Site != null && il.Site.Name == sImageListName)
						{
							sImageListName = "imageList" + m_ILUnique;
							m_ILUnique++;
						}
					}
					// A list with no site gets an RTImageListSite, while an existing site with an
					// empty name is renamed in place.
					if (aSite == null)
						aSite = new RTImageListSite(aImageList, sImageListName);
					else
						aSite.Name = sImageListName;

					aImageList.Site = aSite;
				}
				if (aSite != null)
					return aSite.Name;
				return null;
			}
			// Any other type falls back to ToString under the invariant culture set by
			// XmlSerialize.
			return value.ToString();
		}

		internal static string SerializeImage(Image image)
		{
			using (MemoryStream ms = new MemoryStream())
			{
				// Images are saved as PNG whatever their original format, then base64-encoded so
				// they fit in an attribute.
				image.Save(ms, ImageFormat.Png);
				byte[] aByte = ms.ToArray();
				return Convert.ToBase64String(aByte);
			}
		}
	}

	/// <summary>
	/// Minimal ISite that carries a name for an ImageList. It has no container and no services, and
	/// DesignMode is false.
	/// </summary>
	class RTImageListSite : ISite
	{
		IComponent m_Component;
		string m_Name;

		public RTImageListSite(IComponent c, string n)
		{
			m_Component = c; m_Name = n;
		}

		public virtual IComponent Component
		{
			get { return m_Component; }
		}

		public virtual IContainer Container
		{
			get { return null; }
		}

		public virtual bool DesignMode
		{
			get { return false; }
		}

		public virtual string Name
		{
			get { return m_Name; }
			set { m_Name = value; }
		}

		public virtual object GetService(Type serviceType)
		{
			return null;
		}
	}

}
