using System; 
using System.Collections; 
using System.ComponentModel; 
using System.ComponentModel.Design; 
 
namespace Renvaren.Controls.SmartGrid.Design 
{ 
 /// <summary> 
 /// Provides a custom designer for the <see cref="Column"/> class. 
 /// </summary> 
 public class ColumnDesigner : ComponentDesigner 
 { 
     /// <summary> 
     /// Initializes a new instance of the <see cref="ColumnDesigner"/> class. 
     /// </summary> 
     public ColumnDesigner() 
     { 
     } 
     /// <summary> 
     /// Filters the properties of the component to which this designer is attached. 
     /// </summary> 
     /// <param name="properties">An <see cref="IDictionary"></see> containing the properties for the class of the component.</param> 
     ///<exclude/> 
     protected override void PreFilterProperties(IDictionary properties) 
     { 
         // The Name entry is swapped for a copy marked not browsable, which hides it in the
         // property grid; if no Name entry exists, the set is left as it is.
         base.PreFilterProperties(properties); 
         Attribute[] attrs = new Attribute[] { BrowsableAttribute.No }; 
         PropertyDescriptor oldPropertyDesc = (PropertyDescriptor)properties["Name"]; 
         if (oldPropertyDesc != null) 
             properties["Name"] = 
                 TypeDescriptor.CreateProperty(typeof(ColumnDesigner), oldPropertyDesc, attrs); 
     } 
  
  
     private string Name { 
         get { 
             return this.Component.Site.Name; 
         } 
         set { 
             IDesignerHost dh = this.GetService(typeof(System.ComponentModel.Design.IDesignerHost)) as System.ComponentModel.Design.IDesignerHost; 
             // Renames are skipped while the designer host is still loading; with no host service,
             // the rename always goes through.
             if (dh == null || (dh != null && !dh.Loading)) 
                 this.Component.Site.Name = value; 
         } 
     } 
      
     /// <summary>
     /// This returns true only when the root component has a Localizable property whose value is
     /// true; with no host or no such property, it returns false.
     /// </summary>
     private static bool IsLocalizable(ISite site){ 
         IDesignerHost host = site.GetService(typeof(IDesignerHost)) as IDesignerHost; 
         if (host != null) 
         { 
             PropertyDescriptorCollection props = TypeDescriptor.GetProperties(host.RootComponent); 
             if (props["Localizable"] != null) 
             { 
                 bool localizable = (bool)props["Localizable"].GetValue(host.RootComponent); 
                 if (localizable) 
                     return true; 
             } 
         } 
         return false; 
     } 
 } 
} 
