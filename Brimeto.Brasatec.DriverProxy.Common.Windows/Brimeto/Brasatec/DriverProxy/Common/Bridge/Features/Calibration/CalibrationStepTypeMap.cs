/*
 * Defines the automatic calibration step subclass and a listener for step changes.
 * CalibrationStepAutomatic adds AutomaticAction, which takes the proxy's automatic-step view and
 * maps the native action through AutomaticActionMap, a one-to-one table of six actions.
 * CalibrationStepChangedListener receives native step-changed callbacks and converts the native
 * step with the StepMapper given to SetStepMapper. It then hands the resulting args to
 * EventInvokeQueue.InvokeEvent.
 */
using System;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration {
    public class CalibrationStepAutomatic : CalibrationStep, ICalibrationStepAutomatic {
        #region Constructors
        public CalibrationStepAutomatic(ProxySensor proxySensor, ICalibrationStepProxy proxyObject)
			: base(proxySensor, proxyObject) {
		}
		#endregion

		#region Properties
		public AutomaticAction AutomaticAction {
			// Read from the proxy on every access, with nothing stored in the managed step.
			get { return AutomaticActionMap.Map.MapValueToKey(ICalibrationStepProxy.getCalibrationStepAutomatic(ProxyObject).getAutomaticAction()); }
		}
		#endregion

        public class AutomaticActionMap : MappingTable<AutomaticActionMap, AutomaticAction, AutomaticActionProxy>
        {
            protected override void Fill() {
                Add(AutomaticAction.Aim, AutomaticActionProxy.AA_AimToTarget);
                Add(AutomaticAction.ChangeFace, AutomaticActionProxy.AA_ChangeFace);
                Add(AutomaticAction.Initiate, AutomaticActionProxy.AA_Initiate);
                Add(AutomaticAction.Measure, AutomaticActionProxy.AA_Measure);
                Add(AutomaticAction.ApplyResult, AutomaticActionProxy.AA_ApplyResult);
                Add(AutomaticAction.CalibrateTilt, AutomaticActionProxy.AA_CalibrateTilt);
            }
        }
    }

	public class CalibrationStepChangedListener :
		ICalibrationStepChangedListenerProxy,
		IListenerBridge<CalibrationStepChangedEventArgs> {
		#region Properties

		public IEventInvokeQueue<CalibrationStepChangedEventArgs> EventInvokeQueue {
			get;
			set;
		}

		public EventHandler<CalibrationStepChangedEventArgs> EventHandler {
			get;
			set;
		}
		#endregion

		#region Fields
		StepMapper stepMapper;
		#endregion

		#region Constructors

		public CalibrationStepChangedListener() {
		}

		#endregion

		#region Methods
		/// <summary>
		/// calibrationStepChanged calls MapStep on this mapper, so it has to be set before native
		/// callbacks arrive.
		/// </summary>
		public void SetStepMapper(StepMapper stepMapper) {
			this.stepMapper = stepMapper;
		}

		public override void calibrationStepChanged(CalibrationStepChangedEventProxy arg0) {
			// Uses InvokeEvent, unlike the other listeners, which call Enqueue.
			EventInvokeQueue.InvokeEvent(new CalibrationStepChangedEventArgs(stepMapper.MapStep(arg0.getStep())));
		}
		#endregion
	}
}
