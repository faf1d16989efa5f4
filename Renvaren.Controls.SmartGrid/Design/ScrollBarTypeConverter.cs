/*
 * Limits the components offered for a scroll-bar property to controls that behave like a scroll
 * bar. ReferenceConverter supplies the candidate components of the given type from the design
 * container. IsValueAllowed keeps only Control instances whose type has public SmallChange,
 * LargeChange, Minimum, Maximum and Value properties and a ValueChanged event, all checked by
 * reflection.
 */
namespace Renvaren.Controls.SmartGrid.Design
{
	using System;
	using System.Windows.Forms;
	using System.Reflection;
	using System.ComponentModel;
	using System.ComponentModel.Design;


	/// <summary>
	/// Summary description for ScrollBarTypeConverter.
	/// </summary>
	public class ScrollBarTypeConverter : ReferenceConverter 
	{
		
		public ScrollBarTypeConverter(Type type) : base(type)
		{
		}

		protected override bool IsValueAllowed(ITypeDescriptorContext context, object value) 
		{
			// Null and non-Control values are rejected before any reflection is done.
			if (value != null && value is Control && ImplementRequired(value))
				return true;
			return false;
		}
		
		private bool ImplementRequired(object component) 
		{

			if (!HasProperty(component, "SmallChange"))
				return false;
			if (!HasProperty(component, "LargeChange"))
				return false;
			if (!HasProperty(component, "Minimum"))
				return false;
			if (!HasProperty(component, "Maximum"))
				return false;
			if (!HasProperty(component, "Value"))
				return false;
			if (!HasEvent(component, "ValueChanged"))
				return false;
			return true;
			
		}

			
		private bool HasProperty(object component, string name) 
		{
			// Only public properties are found, so a control that declares these members
			// non-public is rejected.
			return component.GetType().GetProperty(name) != null;
		}
		
		private bool HasEvent(object component, string name) 
		{
			EventInfo evInfo = component.GetType().GetEvent("ValueChanged");
			// The event must use the plain EventHandler delegate; a ValueChanged event with
			// another handler type does not count.
			if (evInfo != null && evInfo.EventHandlerType == typeof(EventHandler))
				return true;
			return false;
		}

	}
}
