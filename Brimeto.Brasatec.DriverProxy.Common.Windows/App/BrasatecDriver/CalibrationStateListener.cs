/*
 * Merges the native calibration state callbacks and progress callbacks into one stream of
 * CalibrationStateChangedEventArgs, each carrying the last known state and progress together. Two
 * nested forwarders implement the native listener interfaces and pass the mapped values to private
 * handlers. Exceptions raised while handling a callback go to EventHandlerExceptionNotifier
 * instead of back into the native caller. A state change resets progress, and a progress update
 * keeps the current state. Events are enqueued only once EventInvokeQueue has been assigned.
 */
using System;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;

namespace App.BrasatecDriver {
	internal class CalibrationStateListener : IListenerBridge<CalibrationStateChangedEventArgs> {
		#region Types
		private class StateChangedForwarder : ICalibrationStateChangedListenerProxy {
			#region Fields
			private readonly Action<CalibrationState> handleCalibrationStateChange;
			#endregion

			#region Constructors
			public StateChangedForwarder(Action<CalibrationState> handlecalibrationStateChange) {
				handleCalibrationStateChange = handlecalibrationStateChange;
			}
			#endregion

			#region Methods
			public override void calibrationStateChanged(CalibrationStateChangedEventProxy arg0) {
				try {
					// Converts the native state value back to the managed CalibrationState through
					// the shared calibration state map.
					handleCalibrationStateChange(BrasatecCalibration.CalibrationStateMap.Map.MapValueToKey(arg0.getState()));
				} catch (Exception e) {
					EventHandlerExceptionNotifier.Instance.OnExceptionOccured(this, e);
				}
			}
			#endregion
		}

		private class ProgressForwarder : ICalibrationProgressListenerProxy {
			#region Fields
			private readonly Action<int> handleProgressUpdate;
			#endregion

			#region Constructors
			public ProgressForwarder(Action<int> handleProgressUpdate) {
				this.handleProgressUpdate = handleProgressUpdate;
			}
			#endregion

			#region Methods
			public override void onCalibrationProgressUpdate(CalibrationProgressProxy calibrationProgress) {
				try {
					handleProgressUpdate(calibrationProgress.getProgress());
				} catch (Exception e) {
					EventHandlerExceptionNotifier.Instance.OnExceptionOccured(this, e);
				}
			}
			#endregion
		}
		#endregion

		#region Fields
		/// <summary>
		/// Shared by both handlers, so each event pairs the newest state with the newest progress.
		/// </summary>
		private CalibrationState currentState;

		private int currentProgress;
		#endregion

		#region Properties
		public IEventInvokeQueue<CalibrationStateChangedEventArgs> EventInvokeQueue { get; set; }

		public EventHandler<CalibrationStateChangedEventArgs> EventHandler { get; set; }

		/// <summary>
		/// The forwarder instances that the owning step registers with, and later removes from, the
		/// native proxy.
		/// </summary>
		internal ICalibrationProgressListenerProxy ProgressListener { get; set; }

		internal ICalibrationStateChangedListenerProxy StateChangedListener { get; set; }
		#endregion

		#region Constructors
		public CalibrationStateListener() {
			StateChangedListener = new StateChangedForwarder(HandleCalibrationStateChange);
			ProgressListener = new ProgressForwarder(HandleProgressUpdate);
		}
		#endregion

		#region Methods
		private void HandleCalibrationStateChange(CalibrationState calibrationState) {
			currentState = calibrationState;
			// A finished state implies full progress. For example, VERIFIED sets 100, while any
			// other state sets 0. A later progress update of 40 would then send (VERIFIED, 40).
			currentProgress = (calibrationState == CalibrationState.CALIBRATED ||
			                   calibrationState == CalibrationState.VERIFIED) ? 100 : 0;

			// The state and progress are still stored before a queue exists, so later events carry
			// them.
			if (EventInvokeQueue == null) {
				return;
			}

			EventInvokeQueue.Enqueue(new CalibrationStateChangedEventArgs(currentState, currentProgress));
		}

		private void HandleProgressUpdate(int progress) {
			currentProgress = progress;

			if (EventInvokeQueue == null) {
				return;
			}

			EventInvokeQueue.Enqueue(new CalibrationStateChangedEventArgs(currentState, currentProgress));
		}
		#endregion
	}
}
