/*
 * Designer for style components that keeps the Name property out of the property grid while still
 * letting the designer manage it. PreFilterProperties swaps the Name descriptor for one whose
 * component type is this designer, so reads and writes go through the designer's private Name
 * property. That property forwards to the component's site, and it replaces an empty name with one
 * generated for the container and the component type.
 */
namespace Renvaren.Controls.SmartGrid.Design 
{
	using System;
	using System.ComponentModel;
	using System.ComponentModel.Design;
	using System.Data;
	using System.Drawing.Design;

	/// <summary>
	/// Summary description for StyleDesigner.
	/// </summary>
	public class StyleDesigner : ComponentDesigner
	{
		#region Constructor & Destructor

		public StyleDesigner()
		{
		}

		#endregion //Constructor & Destructor

		#region Base class overrides

		protected override void PreFilterProperties(System.Collections.IDictionary properties)
		{
            // Base filtering runs first, so the replacement below works on the dictionary as the
            // base class leaves it.
            base.PreFilterProperties(properties);

			// Visibility attributes of the property.
            Attribute[] newAttributes;

            // The existing property descriptor for the property.
			PropertyDescriptor descriptor;

			// Hide the Name property from the property browser.
			newAttributes = new Attribute[] {
				BrowsableAttribute.No
			};
			descriptor = (PropertyDescriptor)properties["Name"];
			// A dictionary with no Name entry is left as it is.
			if (descriptor != null)
				properties["Name"] = TypeDescriptor.CreateProperty(typeof(StyleDesigner), descriptor, newAttributes);
		}

		private string Name
		{
			// Requires a sited component, because the name is stored on the site, not on the
			// component.
			get { return this.Component.Site.Name; }
			set 
			{ 
  				IDesignerHost host = GetService(typeof(IDesignerHost)) as IDesignerHost;
	            // A null or empty name is replaced by a unique one from INameCreationService; if
	            // that service is unavailable, the empty value is assigned unchanged.
	            if (((string.IsNullOrEmpty(value)) || (value.Length == 0))) 
				{
					System.ComponentModel.Design.Serialization.INameCreationService name = GetService(typeof(System.ComponentModel.Design.Serialization.INameCreationService)) as System.ComponentModel.Design.Serialization.INameCreationService;
		            if (name != null) 
					{
		                value = name.CreateName(Component.Site.Container, Component.GetType());
		            }
		        }					
		        Component.Site.Name = value;
			}
		}

		#endregion //Base class overrides

		#region Helper classes&methods

		/// <summary>
		/// Inidicates if the site is localizable
		/// </summary>
		private static bool IsLocalizable(ISite site) 
		{
		    // Returns true only when the root component has a Localizable property whose value is
		    // true; a missing host or a missing property gives false.
		    IDesignerHost service = (IDesignerHost) site.GetService(typeof(IDesignerHost));
		    if (service != null) 
			{
		        PropertyDescriptorCollection properties = TypeDescriptor.GetProperties(service.RootComponent);
		        if (properties["Localizable"] != null) 
				{
		            bool flag = (bool) properties["Localizable"].GetValue(service.RootComponent);
		            if (flag) 
					{
		                return true;
		            }
		        }
		    }
		    return false;
		}

		#endregion //Helper classes&methods
	}

}
