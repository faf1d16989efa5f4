/*
 * Exposes a green high-power laser calibration from the wrapper layer as a
 * GreenHighPowerLaserCalibration. Its steps are read from the proxy once and mapped through a
 * CalibrationStepMapper. The same mapper is handed to the step-changed listener container whenever
 * a handler is added. The calibration lists no parameter or requirement types, and asking for
 * either throws.
 */
namespace TotalStationCalibration
{
	using System.Collections.Generic;
	using Brimeto.Brasatec.DriverCommon;
	using Brimeto.Brasatec.DriverProxy.Common.Bridge;
	using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
	using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
	using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
	using Brimeto.Brasatec.Interfaces.Calibration;
	using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;

	internal partial class GreenLaserCalibration : GreenHighPowerLaserCalibration
	{
		/// <summary>
		/// Null until Steps is first read; after that it holds the cached mapped list.
		/// </summary>
		private List<ICalibrationStep> steps = null;
		private IGreenHighPowerLaserCalibrationProxy proxy;
		private ICalibrationStepVector stepVector;
		private readonly CalibrationStepMapper stepMapper;
		/// <summary>
		/// Bridges .NET event handlers to the proxy's add and remove listener callbacks passed in
		/// the constructor.
		/// </summary>
		private ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener> stepChangedListeners;

		public GreenLaserCalibration(ProxySensor proxySensor, IGreenHighPowerLaserCalibrationProxy proxy)
		{
		    proxy = proxy;
		    stepMapper = new CalibrationStepMapper(proxySensor);
		    stepChangedListeners = new ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener>(proxySensor, proxy.addCalibrationStepChangedListener, proxy.removeCalibrationStepChangedListener);
		}
		public override event System.EventHandler<CalibrationStepChangedEventArgs> CalibrationStepChanged
		{
			add
			{
				this.stepChangedListeners.Add(value);
				// Set after every Add, so the container's current listener carries this
				// calibration's step mapper.
				this.stepChangedListeners.GetListener().SetStepMapper(this.stepMapper);
			}
			remove
			{
				this.stepChangedListeners.Remove(value);
			}
		}
		public sealed override IEnumerable<ICalibrationStep> Steps
		{
			get
			{
				// The proxy is asked for its steps only on first access, and later reads return
				// the same list. Steps the proxy reports afterwards are not picked up.
				if (this.steps == null)
				{
					this.stepVector = this.proxy.getSteps();
					this.steps = new List<ICalibrationStep>();
					foreach (ICalibrationStepProxy step in this.stepVector)
					{
						this.steps.Add(this.stepMapper.MapStep(step));
					}
				}
				return this.steps;
			}
		}
		public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
		{
			return System.Linq.Enumerable.Empty<CalibrationParameterType>();
		}
		/// <summary>
		/// Throws for every type, which matches the empty list from ListSupportedParameterTypes.
		/// </summary>
		public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
		{
			throw new System.ArgumentException("Unsupported parameter", "type");
		}
		public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
		{
			return System.Linq.Enumerable.Empty<CalibrationRequirementType>();
		}
		public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
		{
			throw new System.ArgumentException("Unsupported CalibrationRequirement", "type");
		}
		/// <summary>
		/// Ignores the parameters and delegates to the other overload, so this overload throws as
		/// well.
		/// </summary>
		public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type, IEnumerable<ICalibrationParameter> parameters)
		{
			return this.GetCalibrationRequirement(type);
		}
		public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
		{
			this.proxy.runCalibrationBlocking(CalibrationParameterMap.Map.MapCalibrationParameters(parameters));
		}
		public override void EndRunCalibration(System.IAsyncResult asyncResult)
		{
			AsyncHelper.EndMethod(asyncResult);
		}
	}
}
