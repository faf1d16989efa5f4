/*
 * Managed ignore-warning parameter backed by a native calibration parameter proxy. The local value
 * starts from the native ignore-warning view at construction. Setting Ignore updates the local
 * copy and then writes it to native. UpdateFromProxy pulls the native value into the local copy
 * without writing anything back.
 */
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration {
	public class CalibrationParameterIgnoreWarning : Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.CalibrationParameterIgnoreWarning,
	                                                 IProxyObjectHolder<ICalibrationParameterProxy> {
		#region Constructors
		public CalibrationParameterIgnoreWarning(ICalibrationParameterProxy proxyObject)
			: base(GetIgnoreWarning(proxyObject).getIgnore()) {
			ProxyObject = proxyObject;
		}
		#endregion

		#region Properties
		public override bool Ignore {
			get { return base.Ignore; }
			set {
				base.Ignore = value;

				// Written after the local copy, so the getter reflects the new value even while
				// native is being updated.
				GetIgnoreWarning(ProxyObject).setIgnore(value);
			}
		}

		private static ICalibrationParameterIgnoreWarningProxy GetIgnoreWarning(ICalibrationParameterProxy proxyObject) {
			return
				ICalibrationParameterProxy.getCalibrationParameterIgnoreWarning(proxyObject);
		}

		public ICalibrationParameterProxy ProxyObject { get; private set; }
		#endregion

		#region Methods
		public void UpdateFromProxy() {
			// Assigns base.Ignore directly so the overridden setter does not echo the value back
			// to native.
			base.Ignore = GetIgnoreWarning(ProxyObject).getIgnore();
		}
		#endregion
	}
}
