/*
 * Holds one service-log record about a capability change: the capability's kind, id, serial and
 * revision strings, a request status with an error code, and free extra text, under type id
 * 0xfc70. ToBinaryStream writes the seven fields in a fixed order, and ParseBinaryStream reads
 * them back in that same order, so the two methods must change together or data written by one
 * will be misread by the other. Equality compares all seven fields, and the == and != operators
 * both route through Equals.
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
    internal class ServiceLogCapabilityChanged : DeviceValueType
    {   
        public const ushort TypeId = 0xfc70;

        private CapabilityType fType;
        private TU16 fCapabilityId;
        private TStringA fSerial;
        private TStringA fRevision;
        private RequestStatus fErrorType;
        private TU16 fErrorCode;
        private TStringA fExtraInfo;

        /// <summary>
        /// Each reference field gets a fresh empty object, so Equals and ToBinaryStream can call
        /// members on every field of a default-built record without hitting null; the enum fields
        /// start at CapabilityType.None and RequestStatus.Ok.
        /// </summary>
        public ServiceLogCapabilityChanged()
        {
            fType = CapabilityType.None;
            fCapabilityId = new TU16();
            fSerial = new TStringA();
            fRevision = new TStringA();
            fErrorType = RequestStatus.Ok;
            fErrorCode = new TU16();
            fExtraInfo = new TStringA();
        }
        
        /// <summary>
        /// Arguments are stored as given, so a null reference argument only surfaces later, as an
        /// exception when Equals or ToBinaryStream reaches that field.
        /// </summary>
        public ServiceLogCapabilityChanged(CapabilityType type, TU16 capabilityId, TStringA serial, TStringA revision, RequestStatus errorType, TU16 errorCode, TStringA extraInfo)
        {
            fType = type;
            fCapabilityId = capabilityId;
            fSerial = serial;
            fRevision = revision;
            fErrorType = errorType;
            fErrorCode = errorCode;
            fExtraInfo = extraInfo;
        }
        
        public CapabilityType Type
        {
            get { return fType; }
            set { fType = value; }
        }

        public TU16 CapabilityId
        {
            get { return fCapabilityId; }
            set { fCapabilityId = value; }
        }

        public TStringA Serial
        {
            get { return fSerial; }
            set { fSerial = value; }
        }

        public TStringA Revision
        {
            get { return fRevision; }
            set { fRevision = value; }
        }

        public RequestStatus ErrorType
        {
            get { return fErrorType; }
            set { fErrorType = value; }
        }

        public TU16 ErrorCode
        {
            get { return fErrorCode; }
            set { fErrorCode = value; }
        }

        public TStringA ExtraInfo
        {
            get { return fExtraInfo; }
            set { fExtraInfo = value; }
        }

        public override ushort Type_Id
        {
            get { return TypeId; }
        }

        /// <summary>
        /// Every instance hashes to 0, which stays consistent with the field-by-field Equals
        /// because equal records always share a hash, but hashed collections will put all records
        /// in one bucket.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            // An object whose runtime type is not exactly this class, a subclass included, goes to
            // the base comparison instead of the field checks.
            if (obj.GetType() != typeof(ServiceLogCapabilityChanged)) return base.Equals(obj);
            ServiceLogCapabilityChanged T = (ServiceLogCapabilityChanged)obj;  
            // Fields are compared in declaration order, and the first mismatch returns false
            // without checking the rest.
            if (!(fType.Equals(T.fType))) return false;
            if (!(fCapabilityId.Equals(T.fCapabilityId))) return false;
            if (!(fSerial.Equals(T.fSerial))) return false;
            if (!(fRevision.Equals(T.fRevision))) return false;
            if (!(fErrorType.Equals(T.fErrorType))) return false;
            if (!(fErrorCode.Equals(T.fErrorCode))) return false;
            if (!(fExtraInfo.Equals(T.fExtraInfo))) return false;
            return true;
        }

        public static bool operator == (ServiceLogCapabilityChanged a, ServiceLogCapabilityChanged b)
        {
            // Two nulls are equal and a null left side against a non-null right is not; a non-null
            // left with a null right falls through to Equals, which returns false.
            if ((object)a == null && (object)b == null) return true;
            if ((object)a == null) return false;
            return a.Equals(b);
        }

        public static bool operator != (ServiceLogCapabilityChanged a, ServiceLogCapabilityChanged b)
        {
            return !(a == b);
        }   
        
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {   
                // Enums go through WriteEnum while the TU16 and TStringA fields serialize
                // themselves; the order type, id, serial, revision, error type, error code, extra
                // info is the layout ParseBinaryStream expects.
                CalrivoSerializeRoot.WriteEnum<CapabilityType>(fType, writer);
                fCapabilityId.ToBinaryStream(writer);
                fSerial.ToBinaryStream(writer);
                fRevision.ToBinaryStream(writer);
                CalrivoSerializeRoot.WriteEnum<RequestStatus>(fErrorType, writer);
                fErrorCode.ToBinaryStream(writer);
                fExtraInfo.ToBinaryStream(writer);
            }
            catch(Exception)
            {
                throw;
            }
        }
                
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Fields are read in exactly the order ToBinaryStream writes them; reads that
                // complete before a failure keep their new values, so a failed parse can leave a
                // mix of new and old fields.
                fType = (CapabilityType)CalrivoSerializeRoot.ReadEnum<CapabilityType>(reader);
                Globals.UnPack<TU16>(reader, out fCapabilityId);
                Globals.UnPack<TStringA>(reader, out fSerial);
                Globals.UnPack<TStringA>(reader, out fRevision);
                fErrorType = (RequestStatus)CalrivoSerializeRoot.ReadEnum<RequestStatus>(reader);
                Globals.UnPack<TU16>(reader, out fErrorCode);
                Globals.UnPack<TStringA>(reader, out fExtraInfo);
                
                Parsed = ParsedStatus.Complete; //Mark as a complete parsing job
            }
            catch(Exception)
            {
                // Parsed is set to Failed before the exception is rethrown, so code that checks
                // Parsed after catching can tell a partly filled record from a complete one.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }   
    }    
}
