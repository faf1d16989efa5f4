using System;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// Raised by ISensor.ErrorOccurred: the sensor and the error it met.
    /// </summary>
    public class SensorErrorEventArgs : EventArgs
    {
        private readonly ISensor sensor;
        private readonly Exception exception;

        public SensorErrorEventArgs(ISensor sensor, Exception exception)
        {
            this.sensor = sensor;
            this.exception = exception;
        }

        public ISensor Sensor
        {
            get { return sensor; }
        }

        public Exception Exception
        {
            get { return exception; }
        }
    }
}
