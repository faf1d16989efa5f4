/*
 * Checks a license when this designer is attached to a component at design time: after base
 * initialization it validates the designer type, and a null license or an ArgumentException both
 * end in a LicenseException naming the component's type.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms.Design;

namespace Renvaren.Controls.ProgressBar.Design
{
	/// <summary>
	/// LicenseManager.Validate reads this attribute from the designer type to find the provider
	/// that grants the license.
	/// </summary>
	[LicenseProvider("Renvaren.License.RenvarenLicenseProvider, Renvaren.License, Version=1.0.0.0, Culture=neutral, PublicKeyToken=7444f602060105f9")]
	internal class ProgressBarDesigner : ControlDesigner
	{
		#region constructor
		
		public ProgressBarDesigner()
			: base()
		{
		}
		#endregion

		#region Designer overrides
		/// <summary>
		/// Initializes the designer and validates the license of the designed component.
		/// </summary>
		/// <param name="component">The component being designed.</param>
		public override void Initialize(IComponent component)
		{
			base.Initialize(component);
			License lic = null;
			try
			{
				lic = LicenseManager.Validate(this.GetType(), this.Component);
			}
			catch (System.ArgumentException)
			{
				// An ArgumentException counts as no license, so it falls through to the same
				// exception below.
				lic = null;
			}
			if (lic == null)
				throw new LicenseException(this.Component.GetType(), this.Component, this.Component.GetType().Name + ": License provider not found. Please reinstall Renvaren MobileForms Toolkit.");
		}
		#endregion
	}
}
