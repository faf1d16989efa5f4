/*
 * Flat mutable struct of instrument limits, range bounds, precision figures and identification
 * strings. The precision fields form four groups, Dr, DrTracking, Prism and PrismTracking, each
 * with EdmPrecisionMeter, EdmPrecisionPpm, HaPrecision and VaPrecision. In a default instance
 * every string is null, every number is 0 and IsValid is false, so readers should check IsValid
 * before using the other fields.
 */
namespace DeviceMessages {
	internal struct MeasurementData {
		public double F1ScanLimit;
		public double F1PositionLimit;
		public double F2PositionLimit;
		public double JoystickHaSpeedLimit;
		public double JoystickVaSpeedLimit;
		public double MinRange;
		public double MaxRange;
		public double DrMinRange;
		public double DrMaxRange;
		public double DrEdmPrecisionMeter;
		public double DrEdmPrecisionPpm;
		public double DrHaPrecision;
		public double DrVaPrecision;
		public double DrTrackingEdmPrecisionMeter;
		public double DrTrackingEdmPrecisionPpm;
		public double DrTrackingHaPrecision;
		public double DrTrackingVaPrecision;
		public double PrismEdmPrecisionMeter;
		public double PrismEdmPrecisionPpm;
		public double PrismHaPrecision;
		public double PrismVaPrecision;
		public double PrismTrackingEdmPrecisionMeter;
		public double PrismTrackingEdmPrecisionPpm;
		public double PrismTrackingHaPrecision;
		public double PrismTrackingVaPrecision;
		public string DeviceName;
		public string DeviceSerial;
		public string DeviceLabel;
		public string DeviceModel;
		public string DeviceVersion;
		public bool IsValid;
		public int IndexA;
		public int IndexB;
	}
}
