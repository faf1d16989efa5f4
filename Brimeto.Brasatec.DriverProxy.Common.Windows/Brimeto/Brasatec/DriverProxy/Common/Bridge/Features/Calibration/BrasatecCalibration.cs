using App.BrasatecDriver;
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration
{
    /// <summary>
    /// The brasatec calibration.
    /// </summary>
    public class BrasatecCalibration : BrasatecCalibrationBase
    {
        /// <summary>
        /// The proxy sensor.
        /// </summary>
        private readonly ProxySensor _proxySensor;

        /// <summary>
        /// The brasatec calibration proxy.
        /// </summary>
        private readonly IBrasatecCalibrationProxy _brasatecCalibrationProxy;

        /// <summary>
        /// The calibrations.
        /// </summary>
        private IEnumerable<CalibrationContainer> _calibrations;

        /// <summary>
        /// The event listeners.
        /// </summary>
        private readonly ListenerBridgeContainer<CalibrationTypeEventArgs, ActiveCalibrationTypeListener> _eventListeners;

        /// <summary>
        /// Initializes a new instance of the <see cref="BrasatecCalibration"/> class.
        /// </summary>
        /// <param name="proxySensor">
        /// The proxy sensor.
        /// </param>
        /// <param name="interfaceProxy">
        /// The interface proxy. 
        /// </param>
        public BrasatecCalibration(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            this._proxySensor = proxySensor;
            // Construction fails with NotConnectedException unless the sensor is connected, so no
            // instance exists without a driver calibration interface.
            if (this._proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            this._brasatecCalibrationProxy = IBrasatecCalibrationProxy.getBrasatecCalibration(interfaceProxy);
            // The listener container forwards add and remove to the driver's active calibration
            // change listener methods.
            this._eventListeners = new ListenerBridgeContainer<CalibrationTypeEventArgs, ActiveCalibrationTypeListener>(proxySensor, _brasatecCalibrationProxy.addActiveCalibrationChangeListener, _brasatecCalibrationProxy.removeActiveCalibrationChangeListener);
        }

        /// <summary>
        /// ActiveCalibrationType property.
        /// </summary>
        public override CalibrationType ActiveCalibrationType
        {
            get
            {
                // Every read asks the driver, so the value is never cached and reflects the
                // driver's current type.
                return this.MapCalibrationType(this._brasatecCalibrationProxy.getActiveCalibrationType());
            }

            // The setter is empty; assigning a value has no effect on the instrument.
            set
            {
            }
        }

        /// <summary>
        /// Occurs when ActiveCalibrationType changes.
        /// </summary>
        public override event System.EventHandler<CalibrationTypeEventArgs> ActiveCalibrationTypeChanged
        {
            add
            {
                this._eventListeners.Add(value);
            }

            remove
            {
                this._eventListeners.Remove(value);
            }
        }

        /// <summary>
        /// Gets the calibrations.
        /// </summary>
        protected override IEnumerable<CalibrationContainer> Calibrations
        {
            get
            {
                // The connection check runs on every read, even when a cached list exists.
                if (this._proxySensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }

                // The supported calibration list is built once and reused for the life of this
                // object.
                if (this._calibrations != null)
                {
                    return this._calibrations;
                }

                var result = new List<CalibrationContainer>();
                foreach (var proxyCalibrationContainer in this._brasatecCalibrationProxy.listSupportedCalibrations())
                {
                    var calibration = this.MapCalibration(proxyCalibrationContainer);
                    // Entries that MapCalibration returns as null are left out, so the list may be
                    // shorter than the driver's list or empty.
                    if (calibration != null)
                    {
                        result.Add(calibration);
                    }
                }

                this._calibrations = result;
                return this._calibrations;
            }
        }

        /// <summary>
        /// Maps the calibration type
        /// </summary>
        /// <param name="calibrationTypeProxy">The calibration type proxy</param>
        /// <returns>A <see cref="CalibrationType"/> that matches the given calibrationTypeProxy</returns>
        protected virtual CalibrationContainer MapCalibration(ICalibrationContainerProxy calibrationContainerProxy)
        {
            // The sensor-specific layers (GNSS, total station) map their own calibrations and hand
            // the rest to this one; a calibration no layer knows is left out (null).
            switch (calibrationContainerProxy.getType())
            {
                case CalibrationTypeProxy.CT_TiltSensorCalibration:
                    return new TiltSensorCalibrationAdapter(this._proxySensor, ITiltCalibrationProxy.getTiltCalibration(calibrationContainerProxy));
                case CalibrationTypeProxy.CT_MagnetometerCalibration:
                    return new MagnetometerCalibrationAdapter(this._proxySensor, IMagnetometerCalibrationProxy.getMagnetometerCalibration(calibrationContainerProxy));
                case CalibrationTypeProxy.CT_MagnetometerAllignment:
                    return new MagnetometerAlignmentImpl(this._proxySensor, IMagnetometerAlignmentProxy.getMagnetometerAlignment(calibrationContainerProxy));
                default:
                    return null;
            }
        }

        protected virtual CalibrationType MapCalibrationType(CalibrationTypeProxy calibrationTypeProxy)
        {
            // CT_None and any unrecognised driver value both map to None, so an unknown type is
            // not told apart from no calibration.
            switch (calibrationTypeProxy)
            {
                case CalibrationTypeProxy.CT_TiltSensorCalibration:
                    return CalibrationType.TiltSensorCalibration;
                case CalibrationTypeProxy.CT_MagnetometerCalibration:
                    return CalibrationType.MagnetometerCalibration;
                case CalibrationTypeProxy.CT_MagnetometerAllignment:
                    return CalibrationType.MagnetometerAlignment;
                case CalibrationTypeProxy.CT_None:
                    return CalibrationType.None;
                default:
                    return CalibrationType.None;
            }
        }

        /// <summary>
        /// Event handler for the ActiveCalibrationTypeChanged event.
        /// </summary>
        private class ActiveCalibrationTypeListener : IActiveCalibrationChangedListenerProxy,
            IListenerBridge<CalibrationTypeEventArgs>
        {
            /// <summary>
            /// Gets or sets the event invoke queue.
            /// </summary>
            public IEventInvokeQueue<CalibrationTypeEventArgs> EventInvokeQueue { get; set; }

            /// <summary>
            /// Gets or sets the event handler.
            /// </summary>
            public EventHandler<CalibrationTypeEventArgs> EventHandler { get; set; }

            /// <summary>
            /// Called when the ActiveCalibrationType has changed.
            /// </summary>
            /// <param name="calibrationTypeEvent">The calibration type event.</param>
            public override void activeCalibrationTypeChanged(CalibrationTypeEventProxy calibrationTypeEvent)
            {
                // The listener has no reference to its owner, so it gets the calibration interface
                // back from the sensor to reuse its mapping. The cast assumes that interface is an
                // BrasatecCalibration or a subclass.
                var proxy = (BrasatecCalibration)this.EventInvokeQueue.Sensor.GetInterface<IBrasatecCalibration>(InterfaceType.Calibration);
                var calibrationType = proxy.MapCalibrationType(calibrationTypeEvent.getCalibrationType());

                // The event is queued rather than raised here, so handlers run through the
                // sensor's event queue instead of on the driver callback.
                this.EventInvokeQueue.Enqueue(new CalibrationTypeEventArgs(calibrationType));
            }
        }

        /// <summary>
        /// The calibration state mapping.
        /// </summary>
        internal class CalibrationStateMap : MappingTable<CalibrationStateMap, CalibrationState, CalibrationStateProxy>
        {
            /// <summary>
            /// The fill.
            /// </summary>
            protected override void Fill()
            {
                // Pairs each managed state with one driver state; a state left out here has no
                // mapping.
                this.Add(CalibrationState.Idle, CalibrationStateProxy.CS_Idle);
                this.Add(CalibrationState.Prepare, CalibrationStateProxy.CS_Prepare);
                this.Add(CalibrationState.WaitForConfirm, CalibrationStateProxy.CS_WaitForConfirm);
                this.Add(CalibrationState.Canceled, CalibrationStateProxy.CS_Canceled);
                this.Add(CalibrationState.Running, CalibrationStateProxy.CS_Running);
                this.Add(CalibrationState.Complete, CalibrationStateProxy.CS_Complete);
            }
        }
    }
}
