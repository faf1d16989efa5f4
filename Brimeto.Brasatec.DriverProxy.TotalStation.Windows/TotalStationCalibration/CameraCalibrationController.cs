/*
 * Adapts a camera calibration reset proxy to the public CameraCalibrationReset contract by
 * translating between proxy types and interface types. Steps are fetched from the proxy on first
 * access, mapped by a CalibrationStepMapper built from the sensor, and cached for later reads.
 * Parameter and requirement types cross the boundary through MappingTable lookups: key to value on
 * the way in, value to key on the way out. Step-change subscriptions go through a listener bridge
 * wired to the proxy's add and remove listener methods, and that listener is given the same mapper
 * that Steps uses.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;
using Brimeto.Brasatec.Interfaces.Vision.Calibration;

namespace TotalStationCalibration
{
	internal class CameraCalibrationController : Brimeto.Brasatec.Interfaces.Vision.Calibration.CameraCalibrationReset
	{
		private readonly Brimeto.Brasatec.DriverProxy.Vision.Wrapper.ICameraCalibrationResetProxy calibrationProxy;

		private readonly CalibrationStepMapper stepMapper;

		/// <summary>
		/// Null until Steps is first read; after that it holds the mapped steps returned on every
		/// later read.
		/// </summary>
		private System.Collections.Generic.List<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationStep> steps;

		/// <summary>
		/// The proxy vector the cached steps were mapped from; it is assigned together with steps
		/// on the first read.
		/// </summary>
		private Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationStepVector stepVector;

		private readonly Brimeto.Brasatec.DriverProxy.Common.Bridge.ListenerBridgeContainer<Brimeto.Brasatec.Interfaces.Calibration.CalibrationStepChangedEventArgs, Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration.CalibrationStepChangedListener> stepChangedListeners;

		public CameraCalibrationController(ProxySensor proxySensor, Brimeto.Brasatec.DriverProxy.Vision.Wrapper.ICameraCalibrationResetProxy proxy)
		{
		    calibrationProxy = proxy;
		    stepMapper = new CalibrationStepMapper(proxySensor);
		    // The container receives the proxy's add and remove listener methods, so it registers
		    // with the proxy itself rather than this class doing so.
		    stepChangedListeners = new Brimeto.Brasatec.DriverProxy.Common.Bridge.ListenerBridgeContainer<Brimeto.Brasatec.Interfaces.Calibration.CalibrationStepChangedEventArgs, Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration.CalibrationStepChangedListener>(proxySensor, proxy.addCalibrationStepChangedListener, proxy.removeCalibrationStepChangedListener);
		}

		public sealed override IEnumerable<ICalibrationStep> Steps
		{
			get
			{
				// Only the first read queries the proxy; later reads return the same list even if
				// the proxy's steps change.
				if (this.steps == null)
				{
					this.steps = new List<ICalibrationStep>();
					this.stepVector = this.calibrationProxy.getSteps();
					foreach (ICalibrationStepProxy stepProxy in this.stepVector)
					{
						this.steps.Add(this.stepMapper.MapStep(stepProxy));
					}
				}
				return this.steps;
			}
		}

		public override event EventHandler<CalibrationStepChangedEventArgs> CalibrationStepChanged
		{
			add
			{
				this.stepChangedListeners.Add(value);
				// Set on every subscription, after Add, so the bridge listener maps steps with the
				// same mapper as Steps.
				this.stepChangedListeners.GetListener().SetStepMapper(this.stepMapper);
			}
			remove
			{
				this.stepChangedListeners.Remove(value);
			}
		}

		public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
		{
			// Deferred by yield: the proxy is queried only when the result is enumerated, and
			// again on each enumeration.
			foreach (CalibrationParameterTypeProxy typeProxy in this.calibrationProxy.listSupportedCalibrationParameterTypes())
			{
				yield return MappingTable<CalibrationParameterMap, CalibrationParameterType, CalibrationParameterTypeProxy>.Map.MapValueToKey(typeProxy);
			}
		}

		public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
		{
			// IgnoreWarning is the only type this method builds; any other value throws
			// NotSupportedException.
			bool flag = type == CalibrationParameterType.IgnoreWarning;
			ICalibrationParameter result;
			if (flag)
			{
				result = new CalibrationParameterIgnoreWarning(this.calibrationProxy.createParameter(MappingTable<CalibrationParameterMap, CalibrationParameterType, CalibrationParameterTypeProxy>.Map.MapKeyToValue(type)));
			}
			else
			{
				throw new NotSupportedException("Calibration parameter type is not supported");
			}
			return result;
		}

		public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
		{
			foreach (CalibrationRequirementTypeProxy typeProxy in this.calibrationProxy.listSupportedCalibrationRequirementTypes())
			{
				yield return MappingTable<CalibrationRequirementMapper, CalibrationRequirementType, CalibrationRequirementTypeProxy>.Map.MapValueToKey(typeProxy);
			}
		}

		public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
		{
			return MappingTable<CalibrationRequirementMapper, CalibrationRequirementType, CalibrationRequirementTypeProxy>.Map.ToCalibrationRequirement(this.calibrationProxy.getCalibrationRequirement(MappingTable<CalibrationRequirementMapper, CalibrationRequirementType, CalibrationRequirementTypeProxy>.Map.MapKeyToValue(type)));
		}

		public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type, IEnumerable<ICalibrationParameter> parameters)
		{
			// The parameters are not used, so the result is the same as the single-argument
			// overload's.
			return this.GetCalibrationRequirement(type);
		}

		public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
		{
			// Parameters are converted to their proxy form by the parameter map; this call returns
			// only when the proxy's blocking run does.
			this.calibrationProxy.runCalibrationBlocking(MappingTable<CalibrationParameterMap, CalibrationParameterType, CalibrationParameterTypeProxy>.Map.MapCalibrationParameters(parameters));
		}

		public override void EndRunCalibration(IAsyncResult asyncResult)
		{
			// Completion is delegated to AsyncHelper, which receives the IAsyncResult as given.
			AsyncHelper.EndMethod(asyncResult);
		}
	}
}
