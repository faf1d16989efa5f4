/*
 * Represents one device as a serializable value: a device type byte, a 16-bit address, a 32-bit
 * serial number, a string name and the addresses of clients registered to it. An instance is built
 * from values or starts empty, and ParseBinaryStream then fills the five fields in order from a
 * BinaryReader, marking Parsed as Complete or Failed. Equals checks the five fields one after
 * another, and the == and != operators add null handling on top of it.
 */
using System;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// To create a new DeviceInfo object we set 
    /// the values for all it's properties
    /// <para />
    /// To get the values for all the properties of a DeviceInfo object, 
    /// we access the values of it's properties 
    /// </summary>
    [Data]
    internal class DeviceInfo : DeviceValueType
    {
        #region -- Constants --
        /// <summary>
        /// Returned by Type_Id to tag this value type.
        /// </summary>
        public const UInt16 TypeId = 101;
        #endregion -- Constants --

        #region -- Constructors --
        // Default constructor, needed to allow deserialization
        public DeviceInfo()
        {
            // Each field starts as a new empty wrapper, so nothing is null before parsing fills
            // it.
            deviceType = new TU8();
            address = new TU16();
            serialNumber = new TU32();
            name = new TStringA();
            registeredClientsAddresses = new TArray<TU16>();
        }

        public DeviceInfo(
            TU8 deviceType,
            TU16 address,
            TU32 serialNumber,
            TStringA name,
            TArray<TU16> registeredClientsAddresses)
        {
            // The arguments are stored as given, with no validation.
            this.deviceType = deviceType;
            this.address = address;
            this.serialNumber = serialNumber;
            this.name = name;
            this.registeredClientsAddresses = registeredClientsAddresses;
        }

        #endregion -- Constructors --

        #region -- Public member variables --

        public TU8 DeviceType
        {
            get
            {
                return deviceType;
            }
            set
            {
                deviceType = value;
            }
        }

        public TU16 Address
        {
            get
            {
                return address;
            }
            set
            {
                address = value;
            }
        }

        public TU32 SerialNumber
        {
            get
            {
                return serialNumber;
            }
            set
            {
                serialNumber = value;
            }
        }

        public TStringA Name
        {
            get
            {
                return name;
            }
            set
            {
                name = value;
            }
        }

        /// <summary>
        /// Exposes the TArray&lt;TU16&gt; field as TU16[], relying on conversions between the two
        /// types in both directions.
        /// </summary>
        public TU16[] RegisteredClientsAddresses
        {
            get
            {
                return registeredClientsAddresses;
            }
            set
            {
                registeredClientsAddresses = value;
            }
        }
        #endregion -- Public member variables --

        #region -- Member variables --
        private TU8 deviceType;
        private TU16 address;
        private TU32 serialNumber;
        private TStringA name;
        private TArray<TU16> registeredClientsAddresses;
        #endregion -- Member variables --

        #region -- Overrides --

        public override ushort Type_Id
        {
            get { return TypeId; }
        }

        /// <summary>
        /// A constant hash means instances that are equal under Equals always hash alike, even
        /// after a setter changes a field.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        #region == & != operator

        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            // Any type other than exactly DeviceInfo, including a subclass, falls back to the base
            // Equals.
            if (obj.GetType() != typeof(DeviceInfo))
            {
                return base.Equals(obj);
            }

            DeviceInfo o = (DeviceInfo)obj;
            // Fields are compared in declaration order and the first mismatch returns false; for
            // example, two devices that differ only in serial number pass the type and address
            // checks and fail at the serial number.
            if(!deviceType.Equals(o.deviceType))
            {
                return false;
            }
            if(!address.Equals(o.address))
            {
                return false;
            }
            if(!serialNumber.Equals(o.serialNumber))
            {
                return false;
            }
            if(!name.Equals(o.name))
            {
                return false;
            }
            if(!registeredClientsAddresses.Equals(o.registeredClientsAddresses))
            {
                return false;
            }
            return true;
        }

        public static bool operator ==(DeviceInfo a, DeviceInfo b)
        {
            // Comparing as object avoids recursing into this operator; a null equals only another
            // null.
            if ((object)a == null || (object)b == null)
            {
                return (object)a == null && (object)b == null;
            }
            return a.Equals(b);
        }

        public static bool operator !=(DeviceInfo a, DeviceInfo b)
        {
            return !(a == b);
        }
        #endregion == & != operator

        /// <summary>
        /// Reads type, address, serial number, name and client list in that order, so the sender
        /// must write them in the same order; count is ignored.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack(reader, out deviceType);
                Globals.UnPack(reader, out address);
                Globals.UnPack(reader, out serialNumber);
                Globals.UnPack(reader, out name);
                Globals.UnPack(reader, out registeredClientsAddresses);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Parsed is marked Failed before the rethrow, so the caller both sees the error
                // and can check the status; fields read earlier keep their new values.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion -- Overrides --
    }
}
