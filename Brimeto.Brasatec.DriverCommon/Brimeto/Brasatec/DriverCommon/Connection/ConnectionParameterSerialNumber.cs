/*
 * Wraps a device serial number as a connection parameter of type SerialNumber. Validation runs
 * only in the constructor that takes a value.
 */
using System;
using Brimeto.Brasatec.Connection;

namespace Brimeto.Brasatec.DriverCommon.Connection
{
    public class ConnectionParameterSerialNumber : IConnectionParameterSerialNumber
    {
        private string _SerialNumber;

        public ConnectionParameterSerialNumber()
        {
        }

        /// <summary>
        /// Throws ArgumentNullException for null and ArgumentException for an empty string before
        /// assigning through the property.
        /// </summary>
        public ConnectionParameterSerialNumber(string serialNumber)
            : this()
        {
            if (serialNumber == null)
                throw new ArgumentNullException("serialNumber");
            if (serialNumber == String.Empty)
                throw new ArgumentException("Serial Number must not be an empty string.", "serialNumber");

            SerialNumber = serialNumber;
        }

        /// <summary>
        /// The setter accepts anything, including null, and the parameterless constructor leaves it
        /// null.
        /// </summary>
        public virtual string SerialNumber
        {
            get { return _SerialNumber; }
            set { _SerialNumber = value; }
        }

        public ConnectionParameterType Type
        {
            get { return ConnectionParameterType.SerialNumber; }
        }
    }
}
