/*
 * Maps managed calibration parameter types to native ones, with IgnoreWarning as the only entry.
 * It also converts managed parameters into a native vector by collecting the proxy object each
 * parameter holds.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration {
	public class CalibrationParameterMap : MappingTable<CalibrationParameterMap,
	                                                    CalibrationParameterType, CalibrationParameterTypeProxy> {
		#region Methods
		protected override void Fill() {
			Add(CalibrationParameterType.IgnoreWarning, CalibrationParameterTypeProxy.CPT_IgnoreWarning);
		}

		public ICalibrationParameterVector MapCalibrationParameters(IEnumerable<ICalibrationParameter> parameters) {
			ICalibrationParameterVector calibrationParameterConditionVector = new ICalibrationParameterVector();

			foreach (ICalibrationParameter calibrationParameter in parameters) {
				// Only parameters that carry a native proxy, such as
				// CalibrationParameterIgnoreWarning, can be converted. Any other parameter throws
				// ArgumentException, so a partly filled vector is never returned. An empty
				// sequence yields an empty vector.
				IProxyObjectHolder<ICalibrationParameterProxy> proxyHolder = calibrationParameter as IProxyObjectHolder<ICalibrationParameterProxy>;
				if (proxyHolder == null) {
					throw new ArgumentException("Unknown CalibrationParameter subclass", "parameters");
				}

				calibrationParameterConditionVector.Add(proxyHolder.ProxyObject);
			}
			return calibrationParameterConditionVector;
		}
		#endregion
	}
}
