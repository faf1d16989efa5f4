using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;

namespace Brimeto.Brasatec.DriverCommon
{
    /// <summary>
    /// Information is built lazily through the abstract CreateDriverInformation, so a subclass's
    /// factory can run before its own constructor body, as soon as the base reads Information.
    /// </summary>
    [SuppressMessage(
        "Microsoft.Usage", 
        "CA2214:DoNotCallOverridableMethodsInConstructors", 
        Justification = "Sub class must be called in some way to initialize it's own values.  This is the recommended method.")]
    public abstract class DriverBase : IDriver
    {
        #region Fields

        private IDriverInformation _information;
        private readonly List<ISensor> _sensors = new List<ISensor>();
        private IApplicationLicense _license;

        #endregion

        #region Construction

        /// <summary>
        /// Constructor setting the license to use.
        /// </summary>
        /// <param name="license">The IApplicationLicense to use for license checking.</param>
        protected DriverBase(IApplicationLicense license)
        {
            License = license;
        }

        /// <summary>
        /// The finalizer passes false, so sensors, which are managed objects, are not disposed from
        /// the finalizer thread.
        /// </summary>
        ~DriverBase()
        {
            Dispose(false);
        }

        #endregion

        #region IDriver Members

        /// <summary>
        /// License associated with this driver.
        /// </summary>
        public IApplicationLicense License
        {
            get { return _license; }
            protected set { _license = value; }
        }

        /// <summary>
        /// Name of the driver's license.
        /// </summary>
        public string LicenseName
        {
            get { return Information.LicenseName; }
        }

        /// <summary>
        /// Information describing the attributes of this driver.
        /// </summary>
        public IDriverInformation Information
        {
            // Created on first access and cached; this is not synchronized, so concurrent first
            // calls may each create an instance.
            get { return _information ?? (_information = CreateDriverInformation()); }
        }

        /// <summary>
        /// Creates a new Sensor container object.
        /// </summary>
        /// <returns>ISensor container object.</returns>
        public ISensor CreateSensor()
        {
            // CreateSensorInternal must return a SensorBase, or the cast that follows throws
            // InvalidCastException and the sensor is not tracked.
            var sensor = CreateSensorInternal();
            ((SensorBase)sensor).Driver = this;
            // The driver keeps a reference to each sensor it creates so that Dispose can release
            // them all.
            _sensors.Add(sensor);

            return sensor;
        }

        /// <summary>
        /// Removes the specified sensor from the driver.
        /// </summary>
        /// <param name="sensor">The sensor to remove.</param>
        public void RemoveSensor(ISensor sensor)
        {
            // The sensor is disposed even if this driver was not tracking it.
            _sensors.Remove(sensor);
            sensor.Dispose();
        }
        #endregion

        #region IDisposable Members

        /// <summary>
        /// Disposes of the driver and all underlying resources.
        /// </summary>
        public void Dispose()
        {
            // GC.SuppressFinalize is not called, so the finalizer still runs later and calls
            // Dispose(false).
            Dispose(true);
            // The list is cleared after the sensors are disposed, so a second Dispose does not
            // dispose them again.
            _sensors.Clear();
        }

        /// <summary>
        /// Dispose method does the work for Dispose () and the destructor.
        /// </summary>
        /// <param name="disposing">True when called from Dispose(), false when called from the destructor.</param>
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                // Disposal of a sensor must not call RemoveSensor on this driver, because changing
                // _sensors during this foreach throws InvalidOperationException.
                foreach (var sensor in _sensors)
                    sensor.Dispose();
            }
        }
        
        #endregion

        #region Factories

        /// <summary>
        /// Creates a new DriverInformation specific to this Driver configuration.
        /// </summary>
        /// <returns>DriverInformation object.</returns>
        protected abstract IDriverInformation CreateDriverInformation();

        /// <summary>
        /// Creates a new sensor specific to this Driver configuration.
        /// </summary>
        /// <returns>Sensor object.</returns>
        protected abstract ISensor CreateSensorInternal();

        #endregion
    }
}
