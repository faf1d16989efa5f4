/*
 * Wraps a PIN as a connection parameter of type Pin. The constructor rejects null and empty
 * values, but the setter does not.
 */
using System;
using Brimeto.Brasatec.Connection;

namespace Brimeto.Brasatec.DriverCommon.Connection
{
    public class ConnectionParameterPin : IConnectionParameterPin
    {
        private string _Pin;

        public ConnectionParameterPin()
        {
        }

        public ConnectionParameterPin(string pin)
            : this()
        {
            if (pin == null)
                throw new ArgumentNullException("pin");
            if (pin == String.Empty)
                throw new ArgumentException("PIN must not be an empty string.", "pin");

            Pin = pin;
        }

        /// <summary>
        /// No checks are made here, so an instance built with the parameterless constructor can
        /// hold a null or empty PIN.
        /// </summary>
        public virtual string Pin
        {
            get { return _Pin; }
            set { _Pin = value; }
        }

        public ConnectionParameterType Type
        {
            get { return ConnectionParameterType.Pin; }
        }
    }
}
