/*
 * Holds one device's type, serial number, name and firmware version as a DeviceValueType
 * identified by TypeId 0xFF03. Equals compares the four fields one by one, and the == and !=
 * operators build on it. ToBinaryStream writes the same four fields to a BinaryWriter in
 * declaration order. GetHashCode returns a constant, so it can never disagree with Equals.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.CommonTypes;

namespace Brimeto.Core.Supervisor
{
    [Data]
    class DeviceFirmwareVersion : DeviceValueType
    {
        public const UInt16 TypeId = 0xFF03;

        private TU8 deviceType;

        private TU32 serialNumber;

        private TStringA name;

        private VersionNumber firmwareVersion;

        /// <summary>
        /// Creates empty wrapper objects for every field so that Equals and ToBinaryStream, which
        /// call methods on each field, also work on a default instance.
        /// </summary>
        public DeviceFirmwareVersion()
        {
            deviceType = new TU8();
            serialNumber = new TU32();
            name = new TStringA();
            firmwareVersion = new VersionNumber();
        }

        /// <summary>
        /// Stores the given objects as they are; each must be non-null, because Equals and
        /// ToBinaryStream call methods on every field.
        /// </summary>
        public DeviceFirmwareVersion(
                                        TU8 deviceType,
                                        TU32 serialNumber,
                                        TStringA name,
                                        VersionNumber firmwareVersion
                                        )
        {
            this.deviceType = deviceType;
            this.serialNumber = serialNumber;
            this.name = name;
            this.firmwareVersion = firmwareVersion;
        }

        public TU8 DeviceType
        {
            get { return deviceType; }
            set { deviceType = value; }
        }

        public TU32 SerialNumber
        {
            get { return serialNumber; }
            set { serialNumber = value; }
        }

        public TStringA Name
        {
            get { return name; }
            set { name = value; }
        }

        public VersionNumber FirmwareVersion
        {
            get { return firmwareVersion; }
            set { firmwareVersion = value; }
        }

        public override UInt16 Type_Id
        {
            get { return (DeviceFirmwareVersion.TypeId); }
        }

        public override int GetHashCode()
        {
            // Every instance hashes to 0, so any two instances that Equals reports equal always
            // share a hash code, whatever their fields hold.
            return (0);
        }

        public override bool Equals( object obj )
        {
            if (null == obj)
                return (false);

            // Only an exact DeviceFirmwareVersion gets the field comparison; a subclass or any
            // other type falls back to base.Equals.
            if (obj.GetType() != typeof(DeviceFirmwareVersion))
                return (base.Equals(obj));

            DeviceFirmwareVersion a = (DeviceFirmwareVersion)obj;

            if ( !this.deviceType.Equals( a.deviceType ) )
                return (false);

            if (!this.serialNumber.Equals(a.serialNumber))
                return (false);

            if ( !this.name.Equals( a.name ) )
                return (false);

            if ( !this.firmwareVersion.Equals( a.firmwareVersion ) )
                return (false);

            return (true);
        }

        public static bool operator ==(DeviceFirmwareVersion a, DeviceFirmwareVersion b)
        {
            if ( Object.ReferenceEquals( a, b ) )
                return (true);

            // Casting to object makes these null tests use reference comparison, since comparing
            // the typed operands with null would call this operator again; the case where both are
            // null was already caught by ReferenceEquals above.
            if ((null == ((object)a)) || (null == ((object)b)))
                return (false);

            return (a.Equals(b));
        }

        public static bool operator !=(DeviceFirmwareVersion a, DeviceFirmwareVersion b)
        {
            return (!(a == b));
        }

        public override void ToBinaryStream( BinaryWriter writer )
        {
            try
            {
                // Fields go out in a fixed order (device type, serial number, name, firmware
                // version), so any reader of this data must consume them in that same order.
                this.deviceType.ToBinaryStream( writer );
                this.serialNumber.ToBinaryStream( writer );
                this.name.ToBinaryStream( writer );
                this.firmwareVersion.ToBinaryStream( writer );
            }
            catch(Exception)
            {
                // The rethrow passes any field's exception on unchanged; bytes already written by
                // earlier fields stay in the writer.
                throw;
            }
        }
    }
}
