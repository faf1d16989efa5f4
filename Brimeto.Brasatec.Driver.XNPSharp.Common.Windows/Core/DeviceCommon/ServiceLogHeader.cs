/*
 * Holds the common header of a service-log entry: device serial, sync timestamp, firmware version,
 * severity, a service-log type id and a device type byte, under type id 0xfc6f. ParseBinaryStream
 * fills the six fields from a reader in a fixed order and records success or failure in Parsed.
 * Equality compares all six fields, and the == and != operators route through Equals.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.XnpProtocol;

namespace Brimeto.Core.DeviceCommon
{
    [Data]
    internal class ServiceLogHeader : DeviceValueType
    {   
        public const ushort TypeId = 0xfc6f;

        private TU32 fDeviceSerial;
        private TSyncTime fTimeStamp;
        private VersionNumber fFwVersion;
        private Severity fSeverity;
        private TU16 fServiceLogTypeId;
        private TU8 fDeviceType;

        /// <summary>
        /// A header that was never parsed has fresh empty field objects and reports Severity.Error.
        /// </summary>
        public ServiceLogHeader()
        {
            fDeviceSerial = new Brimeto.Types.TU32();
            fTimeStamp = new TSyncTime();
            fFwVersion = new VersionNumber();
            fSeverity = Severity.Error;
            fServiceLogTypeId = new TU16();
            fDeviceType = new TU8();
        }
        
        /// <summary>
        /// Arguments are stored as given; a null reference argument only surfaces later, when
        /// Equals reaches that field.
        /// </summary>
        public ServiceLogHeader(TU32 deviceSerial, TSyncTime timeStamp, VersionNumber fwVersion, Severity severity, TU16 serviceLogTypeId, TU8 deviceType)
        {
            fDeviceSerial = deviceSerial;
            fTimeStamp = timeStamp;
            fFwVersion = fwVersion;
            fSeverity = severity;
            fServiceLogTypeId = serviceLogTypeId;
            fDeviceType = deviceType;
        }
        
        public TU32 DeviceSerial
        {
            get { return fDeviceSerial; }
            set { fDeviceSerial = value; }
        }

        public TSyncTime TimeStamp
        {
            get { return fTimeStamp; }
            set { fTimeStamp = value; }
        }

        public VersionNumber FwVersion
        {
            get { return fFwVersion; }
            set { fFwVersion = value; }
        }

        public Severity Severity
        {
            get { return fSeverity; }
            set { fSeverity = value; }
        }

        public TU16 ServiceLogTypeId
        {
            get { return fServiceLogTypeId; }
            set { fServiceLogTypeId = value; }
        }

        public TU8 DeviceType
        {
            get { return fDeviceType; }
            set { fDeviceType = value; }
        }

        public override ushort Type_Id
        {
            get { return TypeId; }
        }

        /// <summary>
        /// A constant hash keeps GetHashCode consistent with the field-by-field Equals, since equal
        /// headers always hash alike.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            // Anything whose runtime type is not exactly ServiceLogHeader, a subclass included, is
            // compared by the base class instead.
            if (obj.GetType() != typeof(ServiceLogHeader)) return base.Equals(obj);
            ServiceLogHeader T = (ServiceLogHeader)obj;  
            // The first differing field, checked in declaration order, returns false.
            if (!(fDeviceSerial.Equals(T.fDeviceSerial))) return false;
            if (!(fTimeStamp.Equals(T.fTimeStamp))) return false;
            if (!(fFwVersion.Equals(T.fFwVersion))) return false;
            if (!(fSeverity.Equals(T.fSeverity))) return false;
            if (!(fServiceLogTypeId.Equals(T.fServiceLogTypeId))) return false;
            if (!(fDeviceType.Equals(T.fDeviceType))) return false;
            return true;
        }

        public static bool operator == (ServiceLogHeader a, ServiceLogHeader b)
        {
            // Two nulls compare equal, a null left side against a non-null right does not, and a
            // null right side is handled by Equals returning false.
            if ((object)a == null && (object)b == null) return true;
            if ((object)a == null) return false;
            return a.Equals(b);
        }

        public static bool operator != (ServiceLogHeader a, ServiceLogHeader b)
        {
            return !(a == b);
        }   
                
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Fields come off the reader in this exact order: serial, timestamp, firmware
                // version, severity, service-log type id, device type; reordering them shifts how
                // every later byte is read.
                Globals.UnPack<TU32>(reader, out fDeviceSerial);
                Globals.UnPack<TSyncTime>(reader, out fTimeStamp);
                Globals.UnPack<VersionNumber>(reader, out fFwVersion);
                // Severity is an enum, so it is read with the shared ReadEnum helper rather than
                // UnPack, matching how the other service-log records read their enums.
                fSeverity = (Severity)CalrivoSerializeRoot.ReadEnum<Severity>(reader);
                Globals.UnPack<TU16>(reader, out fServiceLogTypeId);
                Globals.UnPack<TU8>(reader, out fDeviceType);
                
                Parsed = ParsedStatus.Complete; //Mark as a complete parsing job
            }
            catch(Exception)
            {
                // Parsed is set to Failed before the rethrow, so a caller that catches can still
                // see that this header is incomplete.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }   
    }    
}
