/*
 * Managed calibration step over a native step proxy. Cancel, Confirm and Reset forward straight to
 * the proxy. State and Type read the proxy on each access and map the native values back to
 * managed ones. StateChanged subscriptions go through a ListenerBridgeContainer, whose add and
 * remove callbacks register both forwarders of a CalibrationStateListener. As a result, one
 * handler receives both state and progress changes. The constructor is protected, so steps are
 * created through subclasses such as CalibrationStepAutomatic.
 */
using System;
using System.Collections.Generic;
using App.BrasatecDriver;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration {
	public class CalibrationStep : ICalibrationStep,
	                               IProxyObjectHolder<ICalibrationStepProxy> {
		#region Types
		/// <summary>
		/// Pairs each managed step type with the native one; the green laser step of total stations
		/// is a result step and reads back as Calibration.
		/// </summary>
		private class StepTypeMap : MappingTable<StepTypeMap, CalibrationStepType, CalibrationStepTypeProxy> {
			protected override void Fill() {
				Add(CalibrationStepType.Manual, CalibrationStepTypeProxy.CST_Manual);
				Add(CalibrationStepType.Automatic, CalibrationStepTypeProxy.CST_Automatic);
				Add(CalibrationStepType.Calibration, CalibrationStepTypeProxy.CST_Result);
				Add(CalibrationStepType.Calibration, CalibrationStepTypeProxy.tsGreenLaserCalibrationStep);
			}
		}
		#endregion

		#region Protected Constructors
		/// <summary>
		/// The container is created here, so handlers can be added to StateChanged as soon as the
		/// step exists.
		/// </summary>
		protected CalibrationStep(ProxySensor proxySensor, ICalibrationStepProxy proxyObject) {
			ProxyObject = proxyObject;
			this.stateChangedListenerContainer = new ListenerBridgeContainer<CalibrationStateChangedEventArgs, CalibrationStateListener>(
				                                                                                                                    proxySensor, AddStateChangedListener, RemoveStateChangedListener);
		}
		#endregion

		#region Fields
		private readonly ListenerBridgeContainer<CalibrationStateChangedEventArgs, CalibrationStateListener> stateChangedListenerContainer;
		#endregion

		#region Events
		public event EventHandler<CalibrationStateChangedEventArgs> StateChanged {
			add {
				stateChangedListenerContainer.Add(value);
			}

			remove {
				stateChangedListenerContainer.Remove(value);
			}
		}
		#endregion

		#region Public Methods
		public virtual void Cancel() {
			ProxyObject.cancel();
		}

		public virtual void Confirm() {
			ProxyObject.confirm();
		}

		public virtual void Reset() {
			ProxyObject.reset();
		}

		public virtual CalibrationState State {
			get { return BrasatecCalibration.CalibrationStateMap.Map.MapValueToKey(ProxyObject.getState()); }
		}

		public CalibrationStepType Type{
			get { return StepTypeMap.Map.MapValueToKey(ProxyObject.getType()); }
		}
		#endregion

		#region Properties
		public ICalibrationStepProxy ProxyObject { get; private set; }
		#endregion

		#region Methods
		/// <summary>
		/// Nothing is cached that needs refreshing, because State and Type read the proxy live.
		/// </summary>
		public void UpdateFromProxy() {
		}

		/// <summary>
		/// Both native listeners belong to the same CalibrationStateListener, which is why each
		/// event combines progress and state.
		/// </summary>
		private void AddStateChangedListener(CalibrationStateListener listener) {
			ProxyObject.addCalibrationProgressListener(listener.ProgressListener);
			ProxyObject.addCalibrationStateChangedListener(listener.StateChangedListener);
		}

		/// <summary>
		/// Removes the same two instances that were added, so the native proxy keeps no forwarder
		/// of this listener.
		/// </summary>
		private void RemoveStateChangedListener(CalibrationStateListener listener) {
			ProxyObject.removeCalibrationProgressListener(listener.ProgressListener);
			ProxyObject.removeCalibrationStateChangedListener(listener.StateChangedListener);
		}
		#endregion
	}
}
