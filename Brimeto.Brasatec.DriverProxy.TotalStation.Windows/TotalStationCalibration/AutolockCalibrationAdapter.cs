using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using System;
using System.Linq;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace TotalStationCalibration
{
	/// <summary>
	///  Driver proxy of type Brimeto.Brasatec.Interfaces.TotalStation.Calibration.AutolockCalibration
	/// </summary>
	internal class AutolockCalibrationAdapter : AutolockCalibration
	{
		private readonly IAutolockCalibrationProxy _autolockCalibration;
		private List<ICalibrationStep> _steps;
		private ICalibrationStepVector _stepProxies;
		private readonly CalibrationStepMapper _stepMapper;
		private readonly ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener> _calibrationStepChangedListener;

		public AutolockCalibrationAdapter(ProxySensor proxySensor, IAutolockCalibrationProxy proxy)
		{
		    _autolockCalibration = proxy;
		    _stepMapper = new CalibrationStepMapper(proxySensor);
		    _calibrationStepChangedListener = new ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener>(proxySensor, proxy.addCalibrationStepChangedListener, proxy.removeCalibrationStepChangedListener);
		}

		/// <summary>
		///  Notifies that the device has switched from one calibration step to another.
		/// </summary>
		public override event EventHandler<CalibrationStepChangedEventArgs> CalibrationStepChanged
		{
			add
			{
				_calibrationStepChangedListener.Add(value);
				// The mapper is set on the shared listener after each add so that step-changed
				// notifications can translate device steps into the same ICalibrationStep form the
				// Steps property returns.
				_calibrationStepChangedListener.GetListener().SetStepMapper(_stepMapper);
			}
			remove
			{
				_calibrationStepChangedListener.Remove(value);
			}
		}

		/// <summary>
		/// Returns the steps currently associated with this calibration.
		/// </summary>
		public override sealed IEnumerable<ICalibrationStep> Steps
		{
			get
			{
				// Steps are fetched from the device only on first access and cached; later changes
				// on the device are not reflected, and the same list instance is returned every
				// time.
				if (_steps == null)
				{
					// The proxy vector is kept in a field alongside the mapped list, so the
					// device-side step objects stay referenced for as long as the adapter holds
					// the mapped steps.
					_stepProxies = _autolockCalibration.getSteps();
					_steps = new List<ICalibrationStep>();
					foreach (var stepProxy in _stepProxies)
					{
						_steps.Add(_stepMapper.MapStep(stepProxy));
					}
				}

				return _steps;
			}
		}

		/// <summary>
		///  Lists the CalibrationParameterType values that this device expects when requesting calibration execution.
		///  They differ from hardware to hardware.
		/// </summary>
		/// <returns>
		///  List of CalibrationParameterType values.
		/// </returns>
		public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
		{
			// Values are mapped lazily as the caller enumerates, so the device is queried again on
			// each new enumeration of the result.
			var values = _autolockCalibration.listSupportedCalibrationParameterTypes();
			foreach (var value in values)
			{
				yield return CalibrationParameterMap.Map.MapValueToKey(value);
			}
		}

		/// <summary>
		///  For most devices supported, it is only possible to run calibration with a device specific calibration
		///  type (ICalibrationParameter) such as Jobsite. Based on supported device calibration types,
		///  create and return the corresponding CalibrationParameterType to a device.
		/// </summary>
		/// <param name="type">CalibrationParameterType</param>
		/// <returns>
		///  ICalibrationParameter that can be used in RunCalibration. For every CalibrationParameterType
		///  value you get a unique ICalibrationParameter.
		/// </returns>
		/// <exception cref="System.NotSupportedException">Thrown when type is not supported.</exception>
		public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
		{
			// The object casts make this a reference comparison, so it matches only the
			// IgnoreWarning instance itself, not an equal value; every other type, including ones
			// the device lists as supported, throws NotSupportedException.
			if ((object)type == (object)CalibrationParameterType.IgnoreWarning)
			{
				return new CalibrationParameterIgnoreWarning(_autolockCalibration.createParameter(CalibrationParameterMap.Map.MapKeyToValue(type)));
			}
			throw new NotSupportedException("Calibration parameter type is not supported");
		}

		/// <summary>
		///  Lists the CalibrationRequirementType values that this device expects when requesting calibration
		///  requirement status. They differ from hardware to hardware.
		/// </summary>
		/// <returns>
		///  List of CalibrationRequirementTypes.
		/// </returns>
		public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
		{
			var values = _autolockCalibration.listSupportedCalibrationRequirementTypes();
			foreach (var value in values)
			{
				yield return CalibrationRequirementMapper.Map.MapValueToKey(value);
			}
		}

		/// <summary>
		/// Gets the current calibration requirement associated with the device. There can be separate requirements for different calibration parameters.
		/// If so, use the GetCalibrationRequirement(CalibrationRequirementType, <see cref="Brimeto.Brasatec.Interfaces.Calibration.ICalibrationParameter">ICalibrationParameter</see>) method.
		/// </summary>
		/// <param name="type">The parameter specifies what type of requirement is queried for.</param>
		/// <returns>Null if not applicable for this device. Otherwise returns the corresponding calibration requirement object.</returns>
		public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
		{
			// The requirement type is mapped to the device value, queried, then mapped back; per
			// the documented contract the result may be null when the requirement does not apply.
			return CalibrationRequirementMapper.Map.ToCalibrationRequirement(_autolockCalibration.getCalibrationRequirement(CalibrationRequirementMapper.Map.MapKeyToValue(type)));
		}

		/// <summary>
		/// Gets the current calibration requirement associated with the device.
		/// </summary>
		/// <param name="type">The parameter specifies what type of requirement is queried for.</param>
		/// <param name="parameters">Calibration parameter that will be used for calibration.</param>
		/// <returns>Null if not applicable for this device. Otherwise returns the corresponding calibration requirement object.</returns>
		public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type, IEnumerable<ICalibrationParameter> parameters)
		{
			// The parameters are ignored, so this returns the same result as the single-argument
			// overload for any parameter set, including null or empty.
			return GetCalibrationRequirement(type);
		}

		/// <summary>
		/// Starts calibration on the device. Blocks until the call is complete.
		/// </summary>
		/// <param name="parameters">Calibration parameters that will be used for calibration.</param>
		public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
		{
			// Parameters are converted to their device form before the blocking call; the call
			// does not return until the device finishes.
			_autolockCalibration.runCalibrationBlocking(CalibrationParameterMap.Map.MapCalibrationParameters(parameters));
		}

		/// <summary>
		/// Ends calibration on the device. Blocks until the call is complete.
		/// </summary>
		/// <param name="asyncResult">Optional calibration status result.</param>
		public override void EndRunCalibration(IAsyncResult asyncResult)
		{
			// Completion is delegated to the shared async helper, which ends the operation that
			// the given result represents.
			AsyncHelper.EndMethod(asyncResult);
		}
	}
}
