/*
 * Writes a WinForms grid control's design-time state to XML. SaveXml opens an indented UTF-8 file
 * with a root element and hands the writer to a new serializer instance. That instance's
 * XmlSerialize writes a SmartGrid element holding the screen DPI, the browsable properties found
 * by reflection, and the connector's command and connection strings. Serialize turns each property
 * value into text and records every ImageList it meets in a list kept on the instance. After
 * SmartGrid closes, each recorded list is written with its images as base64, so image lists can
 * only be written after all properties have been serialized.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Windows.Forms;
using System.Xml;
using System.ComponentModel;
using System.IO;
using System.Drawing;
using System.Collections;
using System.Reflection;

namespace Renvaren.Controls.SmartGrid.Design
{
    class SGXmlSerializer
    {
        /// <summary>
        /// Image lists met by Serialize, in the order first seen; Serialize skips a list that is
        /// already present.
        /// </summary>
        private List<ImageList> m_lstImageLists;
        /// <summary>
        /// Next number for generated names such as imageList1, imageList2; it starts at 1 and only
        /// grows.
        /// </summary>
        private int m_ILUnique = 1;

        public SGXmlSerializer()
        {
            m_lstImageLists = new List<ImageList>();
        }

        public static void SaveXml(string fileName, System.Windows.Forms.Control smartGrid)
        {
            XmlWriterSettings settings = new XmlWriterSettings();
            settings.Indent = true;
            settings.Encoding = Encoding.UTF8;
            settings.CloseOutput = true;
            // XmlWriter.Create creates or overwrites the file, and CloseOutput makes Close also
            // close the file stream.
            XmlWriter xw = XmlWriter.Create(fileName, settings);
            // Passing true writes standalone="yes" in the XML declaration.
            xw.WriteStartDocument(true);
            xw.WriteStartElement("DSSmartGrid", "http://www.componentvendor.example/schemas/DSSmartGrid.xsd");
            SaveXml(xw, smartGrid);
            xw.WriteEndElement();
            xw.WriteEndDocument();
            xw.Close();
        }

        public static void SaveXml(XmlWriter writer, System.Windows.Forms.Control smartGrid)
        {
            // A new instance on each call means the image-list list and the name counter start
            // empty and at 1 for every save.
            SGXmlSerializer serializer = new SGXmlSerializer();
            serializer.XmlSerialize(writer, smartGrid);
        }

        internal List<ImageList> ImageLists
        {
            get
            {
                return m_lstImageLists;
            }
            set
            {
                m_lstImageLists = value;
            }
        }

        public void XmlSerialize(XmlWriter writer, System.Windows.Forms.Control smartGrid)
        {
            // save Xml with neutral separators
            System.Globalization.CultureInfo OldCI = System.Threading.Thread.CurrentThread.CurrentCulture;
            // Serialize falls back to ToString, which formats by the current culture, so the
            // invariant culture fixes the decimal separator to '.' for the whole write; finally
            // restores the caller's culture even when writing throws.
            System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture;
            try
            {
                writer.WriteStartElement("SmartGrid");
                
                int dpiX = 96, dpiY = 96;
                using (Graphics g = smartGrid.CreateGraphics())
                {
                    // The 96 defaults are replaced by the control's DPI, truncated to int, for
                    // example 120.0 becomes 120.
                    dpiX = (int)g.DpiX;
                    dpiY = (int)g.DpiY;
                }
                writer.WriteAttributeString("DpiX", Convert.ToString(dpiX));
                writer.WriteAttributeString("DpiY", Convert.ToString(dpiY));
                
                SerializeObjectsProperties(writer, smartGrid);

                writer.WriteStartElement("DbConnector");
                // GetPropertyValue needs these public properties to exist; Convert.ToString writes
                // an empty string when a value is null.
                object dsConnector = GetPropertyValue(smartGrid, "DbConnector");
                writer.WriteElementString("CommandText", Convert.ToString(GetPropertyValue(dsConnector, "CommandText")));
                writer.WriteElementString("ConnectionString", Convert.ToString(GetPropertyValue(dsConnector, "ConnectionString")));
                writer.WriteEndElement(); //DBConnector

                writer.WriteEndElement(); //SmartGrid

                // These ImageList elements come after SmartGrid closes, as its siblings, because
                // Serialize fills ImageLists only while properties are being written.
                foreach (ImageList imageList in ImageLists)
                {
                    writer.WriteStartElement("ImageList");
                    writer.WriteAttributeString("Name", imageList.Site.Name);
                    writer.WriteAttributeString("ImageSize", Serialize(imageList.ImageSize));

                    // Entries in Images may be wrapper objects rather than Image instances.
                    IList images = TypeDescriptor.GetProperties(imageList)["Images"].GetValue(imageList) as IList;
                    foreach (object image in images)
                    {
                        Image img = null;
                        // The getter of a RawImage or else an Image property, public or not, is
                        // tried; if neither yields an Image, the entry itself is used when it is
                        // one.
                        PropertyInfo pi = image.GetType().GetProperty("RawImage", BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.Public);
                        if (pi == null)
                            pi = image.GetType().GetProperty("Image", BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.Public);
                        if (pi != null)
                            img = pi.GetGetMethod(true).Invoke(image, new object[] { })as Image;

                        if (img == null)
                            img = image as Image;

                        SerializeImage(writer, img);
                    }
                    writer.WriteEndElement();
                }
            }
            finally
            {
                System.Threading.Thread.CurrentThread.CurrentCulture = OldCI;
            }
        }

        private void SerializeObjectsProperties(XmlWriter writer, object o)
        {
            // Only properties marked browsable are considered.
            PropertyDescriptorCollection propDescColl = TypeDescriptor.GetProperties(o, new Attribute[] { BrowsableAttribute.Yes }); 

            foreach(PropertyDescriptor prop in propDescColl)
            {
                object pv = prop.GetValue(o);
                // Null values, and those ShouldSerializeValue reports as not needing saving, such
                // as defaults, are left out.
                if ((pv == null) || (!prop.ShouldSerializeValue(o)))
                    continue;
                
                // Content properties are expanded instead of written as text: row collections are
                // skipped, other enumerables become one element per item, and any other Content
                // value writes nothing.
                if (prop.SerializationVisibility == DesignerSerializationVisibility.Content)
                {
                    if (IsRowCollectionType(pv)) 
                        continue;

                    if (pv is System.Collections.IEnumerable)
                        SerializeCollection(writer, pv);
                }
                else
                {
                    // Every other property becomes a Property element whose Value text comes from
                    // Serialize.
                    writer.WriteStartElement("Property");
                    writer.WriteAttributeString("Name", prop.Name);
                    writer.WriteAttributeString("Value", Serialize(pv));
                    writer.WriteEndElement();
                }
            }
        }

        private void SerializeCollection(XmlWriter writer, object data)
        {
            IEnumerable collection = (IEnumerable)data;
            foreach (object o in collection)
            {
                // Each item is named by its runtime type's short name, and the recursion nests any
                // collections it holds in turn.
                writer.WriteStartElement(o.GetType().Name);
                SerializeObjectsProperties(writer, o);
                writer.WriteEndElement();
            }
        }

        private void SerializeImage(XmlWriter writer, Image image)
        {
            MemoryStream stream = new MemoryStream();
            try
            {
                // RawFormat keeps the image's original encoding; if saving in it throws, the image
                // is saved as PNG instead.
                image.Save(stream, image.RawFormat);
            }
            catch
            {
                // Last resort
                image.Save(stream, System.Drawing.Imaging.ImageFormat.Png);
            }

            writer.WriteStartElement("Image");
            
            writer.WriteStartElement("Data");
            byte[] data = stream.ToArray();
            // The whole stream, whichever format succeeded, is written as one base64 Data element.
            writer.WriteBase64(data, 0, data.Length);
            writer.WriteEndElement();
            writer.WriteEndElement();
        }

        public string Serialize(object value)
        {
            // Null and DBNull both give null.
            if (value == null || value == DBNull.Value) return null;
            // Known colors give their name, such as Red; others give the ARGB value as hex digits.
            if (value is Color) return ((Color)value).Name;

            if (value is Font)
            {
                Font f = ((Font)value);
                // For example, a 9-point bold Arial font gives "Arial, 9pt, style=Bold".
                return string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0}, {1}pt, style={2}", f.Name, f.SizeInPoints, f.Style);
            }
            if (value is string[])
                return string.Join(",", (string[])value);

            if (value is Rectangle)
                return string.Format("{0},{1},{2},{3}", ((System.Drawing.Rectangle)value).X, ((System.Drawing.Rectangle)value).Y, ((System.Drawing.Rectangle)value).Width, ((System.Drawing.Rectangle)value).Height);

            if (value is Point)
                return string.Format( "{0},{1}", ((System.Drawing.Point)value).X, ((System.Drawing.Point)value).Y);

            if (value is Size)
                return string.Format( "{0},{1}", ((System.Drawing.Size)value).Width, ((System.Drawing.Size)value).Height);

            if (value is ImageList)
            {
                ImageList il = (value as ImageList);
                ISite site = il.Site;
                // The list is recorded once, so a list referenced by several properties is written
                // only once later.
                if (!ImageLists.Contains(il))
                    ImageLists.Add(il);

                if (site == null || site.Name == null || site.Name == "")
                {
                    // A generated name is checked against each recorded list in one pass and is
                    // bumped when it is taken: with the counter at 1 and a list already named
                    // imageList1, the name becomes imageList2.
                    string name = "imageList" + m_ILUnique;
                    m_ILUnique++;

                    foreach (ImageList l in ImageLists)
                    {
                        if (l.Site != null && l.Site.Name == name)
                        {
                            name = "imageList" + m_ILUnique;
                            m_ILUnique++;
                        }
                    }

                    // A list without a site gets an RTImageListSite, and an existing unnamed site
                    // is renamed, so the live ImageList keeps this name afterwards.
                    if (site == null)
                        site = new RTImageListSite(il, name);
                    else
                        site.Name = name;

                    il.Site = site;
                }

                if (site != null)
                    return site.Name;
                else return null;
            }

            if (value is bool)
                if ((bool)value == false)
                    return "false";
                else return "true";

            // Any other value uses ToString, under the invariant culture while XmlSerialize runs,
            // so 1.5 gives "1.5".
            return value.ToString();
        }
        
        /// <summary>
        /// Gives a name to an image list that has no designer site: it has no container and no
        /// services, and is never in design mode.
        /// </summary>
        internal class RTImageListSite : ISite
        {
            private IComponent m_Component;
            private string     m_Name;

            public RTImageListSite(IComponent c, string n)
            {
                m_Component = c;
                m_Name = n;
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

        private static bool IsRowCollectionType(object value)
        {
            // The full type name is compared as a string, so no reference to that type is needed.
            return value.GetType().FullName == "Renvaren.Controls.SmartGrid.RowCollection";
        }        

        private object GetPropertyValue(object value, string propertyName)
        {
            // Only public instance properties are found, and pi is null when no property has that
            // name.
            PropertyInfo pi = value.GetType().GetProperty(propertyName);
            return pi.GetValue(value, null);
        }
    }
}
