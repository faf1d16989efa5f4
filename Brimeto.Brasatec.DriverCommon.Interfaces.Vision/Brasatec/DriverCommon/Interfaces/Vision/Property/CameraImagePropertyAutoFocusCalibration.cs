/*
 * Carries a pair of auto-focus calibration offsets as an imaging property. Its values are fixed at
 * construction, since both setters are private and only the constructor calls them.
 */
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
	public class CameraImagePropertyAutoFocusCalibration : ICameraImagePropertyAutoFocusCalibration
	{
		private double mOffsetFace1;
		private double mOffsetFace2;

		public CameraImagePropertyAutoFocusCalibration(double offsetFace1, double offsetFace2)
		{
			OffsetFace1 = offsetFace1;
			OffsetFace2 = offsetFace2;
		}

		#region IImagingProperty Implementation

		/// <summary>
		/// Constant tag naming this object's kind, whatever offsets were passed in.
		/// </summary>
		public ImagingPropertyType ImagingPropertyType
		{
			get { return ImagingPropertyType.AutoFocusCalibration; }
		}

		#endregion

		public double OffsetFace1
		{
			get { return mOffsetFace1; }
			private set { mOffsetFace1 = value; }
		}

		public double OffsetFace2
		{
			get { return mOffsetFace2; }
			private set { mOffsetFace2 = value; }
		}
	}
}
