/*
 * Holds USB vendor and product ids plus a communicator, tagged as UsbDevice.
 */
using Brimeto.Brasatec.Connection;

namespace Brimeto.Brasatec.DriverCommon.Connection
{
    public class ConnectionParameterUSBSettings : IConnectionParameterUSBSettings
    {
        private int _VendorId;
        private int _ProductId;
        private ICommunicator _Communicator;

        /// <summary>
        /// Both ids are plain ints with no range checks, and they default to 0 until set.
        /// </summary>
        public virtual int VendorId
        {
            get { return _VendorId; }
            set { _VendorId = value; }
        }

        public virtual int ProductId
        {
            get { return _ProductId; }
            set { _ProductId = value; }
        }

        public virtual ICommunicator Communicator
        {
            get { return _Communicator; }
            set { _Communicator = value; }
        }

        public ConnectionParameterType Type
        {
            get { return ConnectionParameterType.UsbDevice; }
        }
    }
}
