/*
 * Defines the binary messages for function interface 254: two plain data records, two events sent
 * from the server, and request/response pairs for four operations. Each class keeps its payload in
 * private typed fields behind get/set properties and identifies itself through a fixed numeric id.
 * Writing emits the fields in declaration order, and parsing reads them back in that same order,
 * so sender and receiver must agree on that sequence field by field. Every parse routine sets
 * Parsed to Complete only after its last field is read, or to Failed before rethrowing. Operations
 * without payload write nothing and parse nothing.
 */
using System;
using System.IO;
using Brimeto.Core.SupervisorDiagnostic;

namespace Brimeto.Core.SupervisorDiagnostic
{
    /// <summary>
    /// Data record of eight fields: one narrow string, two wide strings, a byte array, and four
    /// 32-bit values. Its parse routine reads them in exactly the order they are declared here.
    /// </summary>
    [Brimeto.Types.Data]
    internal class NetworkAdapterInfo : Brimeto.Types.Devices.DeviceValueType
    {
        private Brimeto.Types.TStringA fieldname;
        private Brimeto.Types.TStringW fieldfriendlyName;
        private Brimeto.Types.TStringW fielddescription;
        /// <summary>
        /// Variable-length byte sequence; how many bytes it holds is decided by TArray unpacking
        /// from the stream, not by anything in this class.
        /// </summary>
        private Brimeto.Types.TArray<Brimeto.Types.TU8> fieldmediaAccessControl;
        /// <summary>
        /// The address, mask, gateway and flags values are each a single TU32; their byte order on
        /// the wire is whatever TU32 unpacking uses.
        /// </summary>
        private Brimeto.Types.TU32 fieldtcpIpAddress;
        private Brimeto.Types.TU32 fieldtcpIpMask;
        private Brimeto.Types.TU32 fieldgateway;
        private Brimeto.Types.TU32 fieldflags;

        /// <summary>
        /// Must equal the value returned by Type_Id below; the two are separate literals, so
        /// changing one means changing the other.
        /// </summary>
        public const ushort TypeId = 65029;

        /// <summary>
        /// Every field gets a fresh empty instance so that Equals and the parse and property paths
        /// have an object to work on even before any data has been read.
        /// </summary>
        public NetworkAdapterInfo()
        {
            this.fieldname = new Brimeto.Types.TStringA();
            this.fieldfriendlyName = new Brimeto.Types.TStringW();
            this.fielddescription = new Brimeto.Types.TStringW();
            this.fieldmediaAccessControl = new Brimeto.Types.TArray<Brimeto.Types.TU8>();
            this.fieldtcpIpAddress = new Brimeto.Types.TU32();
            this.fieldtcpIpMask = new Brimeto.Types.TU32();
            this.fieldgateway = new Brimeto.Types.TU32();
            this.fieldflags = new Brimeto.Types.TU32();
        }

        /// <summary>
        /// Stores each argument as given, with no checks or defaults applied.
        /// </summary>
        public NetworkAdapterInfo(Brimeto.Types.TStringA name, Brimeto.Types.TStringW friendlyName, Brimeto.Types.TStringW description, Brimeto.Types.TArray<Brimeto.Types.TU8> mediaAccessControl, Brimeto.Types.TU32 tcpIpAddress, Brimeto.Types.TU32 tcpIpMask, Brimeto.Types.TU32 gateway, Brimeto.Types.TU32 flags)
        {
            this.fieldname = name;
            this.fieldfriendlyName = friendlyName;
            this.fielddescription = description;
            this.fieldmediaAccessControl = mediaAccessControl;
            this.fieldtcpIpAddress = tcpIpAddress;
            this.fieldtcpIpMask = tcpIpMask;
            this.fieldgateway = gateway;
            this.fieldflags = flags;
        }

        public Brimeto.Types.TStringA Name
        {
            get
            {
                return this.fieldname;
            }
            set
            {
                this.fieldname = value;
            }
        }

        public Brimeto.Types.TStringW FriendlyName
        {
            get
            {
                return this.fieldfriendlyName;
            }
            set
            {
                this.fieldfriendlyName = value;
            }
        }

        public Brimeto.Types.TStringW Description
        {
            get
            {
                return this.fielddescription;
            }
            set
            {
                this.fielddescription = value;
            }
        }

        /// <summary>
        /// Exposes the byte field as a plain TU8 array through the explicit conversions between
        /// TArray&lt;TU8&gt; and TU8[]; the getter returns the converted value and the setter
        /// stores the converted input.
        /// </summary>
        public Brimeto.Types.TU8[] MediaAccessControl
        {
            get
            {
                return (Brimeto.Types.TU8[])this.fieldmediaAccessControl;
            }
            set
            {
                this.fieldmediaAccessControl = (Brimeto.Types.TArray<Brimeto.Types.TU8>)value;
            }
        }

        public Brimeto.Types.TU32 TcpIpAddress
        {
            get
            {
                return this.fieldtcpIpAddress;
            }
            set
            {
                this.fieldtcpIpAddress = value;
            }
        }

        public Brimeto.Types.TU32 TcpIpMask
        {
            get
            {
                return this.fieldtcpIpMask;
            }
            set
            {
                this.fieldtcpIpMask = value;
            }
        }

        public Brimeto.Types.TU32 Gateway
        {
            get
            {
                return this.fieldgateway;
            }
            set
            {
                this.fieldgateway = value;
            }
        }

        public Brimeto.Types.TU32 Flags
        {
            get
            {
                return this.fieldflags;
            }
            set
            {
                this.fieldflags = value;
            }
        }

        /// <summary>
        /// Type id of this record; keep it identical to the TypeId constant.
        /// </summary>
        public override ushort Type_Id
        {
            get
            {
                return (ushort)65029;
            }
        }

        /// <summary>
        /// A constant hash stays consistent with the field-by-field Equals even though every field
        /// can change through its setter, since objects that compare equal always share hash 0.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Compares by content. A null argument gives false, and any object whose runtime type is
        /// not exactly NetworkAdapterInfo, including a subclass, is handed to the base Equals.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            if (obj.GetType() != typeof(NetworkAdapterInfo))
                return base.Equals(obj);
            NetworkAdapterInfo other = (NetworkAdapterInfo)obj;
            // Fields are compared in declaration order and the first mismatch returns false, so
            // the result is true only when all eight match.
            if (!this.fieldname.Equals((object)other.fieldname))
                return false;
            if (!this.fieldfriendlyName.Equals((object)other.fieldfriendlyName))
                return false;
            if (!this.fielddescription.Equals((object)other.fielddescription))
                return false;
            // Unlike the other fields this call has no cast to object, so the equality rule for
            // the byte sequence is the one TArray itself provides.
            if (!this.fieldmediaAccessControl.Equals(other.fieldmediaAccessControl))
                return false;
            if (!this.fieldtcpIpAddress.Equals((object)other.fieldtcpIpAddress))
                return false;
            if (!this.fieldtcpIpMask.Equals((object)other.fieldtcpIpMask))
                return false;
            if (!this.fieldgateway.Equals((object)other.fieldgateway))
                return false;
            if (!this.fieldflags.Equals((object)other.fieldflags))
                return false;
            return true;
        }

        /// <summary>
        /// The casts to object make the null tests compare references instead of recursing into
        /// this operator; two nulls are equal, a single null is unequal, and otherwise Equals
        /// decides.
        /// </summary>
        public static bool operator ==(NetworkAdapterInfo a, NetworkAdapterInfo b)
        {
            if ((object)a == null)
                return (object)b == null;
            return a.Equals((object)b);
        }

        /// <summary>
        /// Defined as the negation of ==, so both operators always agree, including on nulls.
        /// </summary>
        public static bool operator !=(NetworkAdapterInfo a, NetworkAdapterInfo b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Overwrites each field from the reader in declaration order; the count argument is not
        /// consulted here.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // This sequence is the wire layout: name, friendly name, description, byte array,
                // address, mask, gateway, flags. Reordering these calls shifts every field after
                // the change.
                Brimeto.Types.Globals.UnPack<Brimeto.Types.TStringA>(reader, out this.fieldname);
                Brimeto.Types.Globals.UnPack<Brimeto.Types.TStringW>(reader, out this.fieldfriendlyName);
                Brimeto.Types.Globals.UnPack<Brimeto.Types.TStringW>(reader, out this.fielddescription);
                Brimeto.Types.Globals.UnPack<Brimeto.Types.TArray<Brimeto.Types.TU8>>(reader, out this.fieldmediaAccessControl);
                Brimeto.Types.Globals.UnPack<Brimeto.Types.TU32>(reader, out this.fieldtcpIpAddress);
                Brimeto.Types.Globals.UnPack<Brimeto.Types.TU32>(reader, out this.fieldtcpIpMask);
                Brimeto.Types.Globals.UnPack<Brimeto.Types.TU32>(reader, out this.fieldgateway);
                Brimeto.Types.Globals.UnPack<Brimeto.Types.TU32>(reader, out this.fieldflags);
                // Reached only when all eight reads succeed; a read that throws skips this line.
                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                // Fields read before the failure keep their new values while later ones keep their
                // old ones; the exception goes to the caller unchanged after the status is marked.
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Data record pairing an append mode with a wide-string file name; it carries its own type id
    /// and is written with the enum first and the name second.
    /// </summary>
    [Brimeto.Types.Data]
    internal class ConsoleTarget : Brimeto.Types.Devices.DeviceValueType
    {
        /// <summary>
        /// Plain enum field, not a wrapped protocol type; the default constructor sets it to
        /// ConsoleAppendMode.None.
        /// </summary>
        private ConsoleAppendMode fieldappendMode;
        private Brimeto.Types.TStringW fieldfilename;

        /// <summary>
        /// Must match the literal returned by Type_Id.
        /// </summary>
        public const ushort TypeId = 65030;

        public ConsoleTarget()
        {
            this.fieldappendMode = ConsoleAppendMode.None;
            this.fieldfilename = new Brimeto.Types.TStringW();
        }

        /// <summary>
        /// Assigns both arguments directly without validation.
        /// </summary>
        public ConsoleTarget(ConsoleAppendMode appendMode, Brimeto.Types.TStringW filename)
        {
            this.fieldappendMode = appendMode;
            this.fieldfilename = filename;
        }

        public ConsoleAppendMode AppendMode
        {
            get
            {
                return this.fieldappendMode;
            }
            set
            {
                this.fieldappendMode = value;
            }
        }

        public Brimeto.Types.TStringW Filename
        {
            get
            {
                return this.fieldfilename;
            }
            set
            {
                this.fieldfilename = value;
            }
        }

        public override ushort Type_Id
        {
            get
            {
                return (ushort)65030;
            }
        }

        /// <summary>
        /// Constant hash, consistent with the content-based Equals for the same reason as in
        /// NetworkAdapterInfo.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Same pattern as NetworkAdapterInfo.Equals: null gives false, any other runtime type goes
        /// to the base Equals, and otherwise the two fields are compared.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            if (obj.GetType() != typeof(ConsoleTarget))
                return base.Equals(obj);
            ConsoleTarget other = (ConsoleTarget)obj;
            // Casting to object boxes the enum, so this is an ordinary value comparison of the two
            // append modes.
            if (!this.fieldappendMode.Equals((object)other.fieldappendMode))
                return false;
            if (!this.fieldfilename.Equals((object)other.fieldfilename))
                return false;
            return true;
        }

        /// <summary>
        /// The object casts avoid recursion; null equals only null, otherwise Equals decides.
        /// </summary>
        public static bool operator ==(ConsoleTarget a, ConsoleTarget b)
        {
            if ((object)a == null)
                return (object)b == null;
            return a.Equals((object)b);
        }

        public static bool operator !=(ConsoleTarget a, ConsoleTarget b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Writes the append mode through the generic enum writer and then the file name, so a
        /// reader must take the enum first and the string second.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // WriteEnum receives the enum boxed as object along with its type argument and
                // encodes it.
                Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<ConsoleAppendMode>((object)this.fieldappendMode, writer);
                this.fieldfilename.ToBinaryStream(writer);
            }
            catch (Exception ex)
            {
                // A bare throw rethrows the original exception with its stack trace intact;
                // nothing is added or wrapped.
                throw;
            }
        }
    }

    /// <summary>
    /// Event from the server reporting a finished process: exit code, execution time, and two
    /// wide-string file names, written and parsed in that order.
    /// </summary>
    [Brimeto.Types.DeviceEvent]
    internal class RunProcessCompleted_Event : Brimeto.Types.Devices.DeviceEventFromServer<RunProcessCompleted_Event>
    {
        private Brimeto.Types.TU32 fieldexitCode;
        private Brimeto.Types.TU64 fieldexecutionTime;
        private Brimeto.Types.TStringW fieldoutputFile;
        private Brimeto.Types.TStringW fielderrorFile;

        /// <summary>
        /// Kept equal to the value Func_Id returns.
        /// </summary>
        public const byte Id = 19;

        public RunProcessCompleted_Event()
        {
            // The default exit code is 16777215 rather than 0, so a freshly constructed event
            // never reports exit code 0 until a real value is assigned or parsed.
            this.fieldexitCode = new Brimeto.Types.TU32(16777215U);
            // Execution time starts at 0 and the two file names start empty.
            this.fieldexecutionTime = new Brimeto.Types.TU64(0UL);
            this.fieldoutputFile = new Brimeto.Types.TStringW();
            this.fielderrorFile = new Brimeto.Types.TStringW();
        }

        /// <summary>
        /// Stores the four arguments as given.
        /// </summary>
        public RunProcessCompleted_Event(Brimeto.Types.TU32 exitCode, Brimeto.Types.TU64 executionTime, Brimeto.Types.TStringW outputFile, Brimeto.Types.TStringW errorFile)
        {
            this.fieldexitCode = exitCode;
            this.fieldexecutionTime = executionTime;
            this.fieldoutputFile = outputFile;
            this.fielderrorFile = errorFile;
        }

        public Brimeto.Types.TU32 ExitCode
        {
            get
            {
                return this.fieldexitCode;
            }
            set
            {
                this.fieldexitCode = value;
            }
        }

        public Brimeto.Types.TU64 ExecutionTime
        {
            get
            {
                return this.fieldexecutionTime;
            }
            set
            {
                this.fieldexecutionTime = value;
            }
        }

        public Brimeto.Types.TStringW OutputFile
        {
            get
            {
                return this.fieldoutputFile;
            }
            set
            {
                this.fieldoutputFile = value;
            }
        }

        public Brimeto.Types.TStringW ErrorFile
        {
            get
            {
                return this.fielderrorFile;
            }
            set
            {
                this.fielderrorFile = value;
            }
        }

        /// <summary>Returns the identifier of the function.</summary>
        /// <returns>Identifier for the function</returns>
        public override byte Func_Id
        {
            get
            {
                return (byte)19;
            }
        }

        /// <summary>Returns information whether this functionality is internally used.
        /// </summary>
        /// <returns>True, if this functionality is supposed to be internally used. False otherwise.
        /// </returns>
        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        /// <summary>Returns the name of the function.</summary>
        /// <returns>Name of the function</returns>
        public override string Func_Name
        {
            get
            {
                return "RunProcessCompleted";
            }
        }

        /// <summary>Returns the interface identifier.</summary>
        /// <returns>Interface identifier.</returns>
        public override byte Func_InterfaceId
        {
            get
            {
                return (byte)254;
            }
        }

        /// <summary>
        /// Writes exit code, execution time, output file, then error file; ParseBinaryStream below
        /// reads the same four in the same order, so the two methods must change together.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.fieldexitCode.ToBinaryStream(writer);
                this.fieldexecutionTime.ToBinaryStream(writer);
                this.fieldoutputFile.ToBinaryStream(writer);
                this.fielderrorFile.ToBinaryStream(writer);
            }
            catch (Exception ex)
            {
                // Rethrows unchanged; the catch adds no handling.
                throw;
            }
        }

        /// <summary>
        /// Reads the fields back in the order ToBinaryStream writes them, replacing the constructor
        /// defaults; count is not used.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Brimeto.Types.Globals.UnPack<Brimeto.Types.TU32>(reader, out this.fieldexitCode);
                Brimeto.Types.Globals.UnPack<Brimeto.Types.TU64>(reader, out this.fieldexecutionTime);
                Brimeto.Types.Globals.UnPack<Brimeto.Types.TStringW>(reader, out this.fieldoutputFile);
                Brimeto.Types.Globals.UnPack<Brimeto.Types.TStringW>(reader, out this.fielderrorFile);
                // Marked complete only after both file names have been read.
                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                // The parsed state is set to Failed before the exception reaches the caller;
                // fields read before the error keep their new values.
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Event from the server carrying a single TD32 result; its wire form is that one value and
    /// nothing else.
    /// </summary>
    [Brimeto.Types.DeviceEvent]
    internal class RunFileCheckCompleted_Event : Brimeto.Types.Devices.DeviceEventFromServer<RunFileCheckCompleted_Event>
    {
        private Brimeto.Types.TD32 fieldresult;

        /// <summary>
        /// Kept equal to the value Func_Id returns.
        /// </summary>
        public const byte Id = 1;

        public RunFileCheckCompleted_Event()
        {
            this.fieldresult = new Brimeto.Types.TD32();
        }

        /// <summary>
        /// Stores the given result directly.
        /// </summary>
        public RunFileCheckCompleted_Event(Brimeto.Types.TD32 result)
        {
            this.fieldresult = result;
        }

        public Brimeto.Types.TD32 Result
        {
            get
            {
                return this.fieldresult;
            }
            set
            {
                this.fieldresult = value;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return (byte)1;
            }
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "RunFileCheckCompleted";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return (byte)254;
            }
        }

        /// <summary>
        /// Payload is exactly the result value.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.fieldresult.ToBinaryStream(writer);
            }
            catch (Exception ex)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads the single result and marks the event complete; if the read throws, the status
        /// becomes Failed and the exception propagates.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Brimeto.Types.Globals.UnPack<Brimeto.Types.TD32>(reader, out this.fieldresult);
                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Request with no payload. The call itself is the whole message, identified by interface 254
    /// and function id 1.
    /// </summary>
    [Brimeto.Types.Request]
    internal class AutoConfigMountedDevices_Request : Brimeto.Types.Devices.DeviceRequest<AutoConfigMountedDevices_Request>
    {
        /// <summary>
        /// The matching response class uses the same function id and name, which pairs the two.
        /// </summary>
        public const byte Id = 1;

        public AutoConfigMountedDevices_Request()
        {
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return (byte)1;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "AutoConfigMountedDevices";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return (byte)254;
            }
        }

        /// <summary>
        /// Default timeout value 2, in the units the base request class defines;
        /// ReadAllOwire_Request is the only class here that uses a different value.
        /// </summary>
        public override Brimeto.Types.TU16 DefaultTimeOut
        {
            get
            {
                return (Brimeto.Types.TU16)(ushort)2;
            }
        }

        /// <summary>
        /// Left empty on purpose because there are no fields: the request body is zero bytes.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Reads no bytes and marks the request Complete.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Response with no payload, matching AutoConfigMountedDevices_Request by function id and name;
    /// its write produces zero bytes and its parse reads none.
    /// </summary>
    [Brimeto.Types.Response]
    internal class AutoConfigMountedDevices_Response : Brimeto.Types.Devices.DeviceResponse<AutoConfigMountedDevices_Response>
    {
        public const byte Id = 1;

        public AutoConfigMountedDevices_Response()
        {
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return (byte)1;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "AutoConfigMountedDevices";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return (byte)254;
            }
        }

        /// <summary>
        /// Same default timeout value as the request side.
        /// </summary>
        public override Brimeto.Types.TU16 DefaultTimeOut
        {
            get
            {
                return (Brimeto.Types.TU16)(ushort)2;
            }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Nothing to read; succeeds immediately.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Payload-free request with function id 2; the answer comes back as
    /// CheckLockedOperatingSystem_Response.
    /// </summary>
    [Brimeto.Types.Request]
    internal class CheckLockedOperatingSystem_Request : Brimeto.Types.Devices.DeviceRequest<CheckLockedOperatingSystem_Request>
    {
        public const byte Id = 2;

        public CheckLockedOperatingSystem_Request()
        {
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return (byte)2;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "CheckLockedOperatingSystem";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return (byte)254;
            }
        }

        public override Brimeto.Types.TU16 DefaultTimeOut
        {
            get
            {
                return (Brimeto.Types.TU16)(ushort)2;
            }
        }

        /// <summary>
        /// No fields, so nothing is written.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Response carrying one TBool; the default constructor sets it to a fresh TBool instead of
    /// leaving it null.
    /// </summary>
    [Brimeto.Types.Response]
    internal class CheckLockedOperatingSystem_Response : Brimeto.Types.Devices.DeviceResponse<CheckLockedOperatingSystem_Response>
    {
        private Brimeto.Types.TBool fieldisLocked;

        public const byte Id = 2;

        public CheckLockedOperatingSystem_Response()
        {
            this.fieldisLocked = new Brimeto.Types.TBool();
        }

        /// <summary>
        /// Wraps the given flag without checks.
        /// </summary>
        public CheckLockedOperatingSystem_Response(Brimeto.Types.TBool isLocked)
        {
            this.fieldisLocked = isLocked;
        }

        public Brimeto.Types.TBool IsLocked
        {
            get
            {
                return this.fieldisLocked;
            }
            set
            {
                this.fieldisLocked = value;
            }
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return (byte)2;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "CheckLockedOperatingSystem";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return (byte)254;
            }
        }

        public override Brimeto.Types.TU16 DefaultTimeOut
        {
            get
            {
                return (Brimeto.Types.TU16)(ushort)2;
            }
        }

        /// <summary>
        /// Writes only the flag; the parse below reads only that flag.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The whole response payload is this single value.
                this.fieldisLocked.ToBinaryStream(writer);
            }
            catch (Exception ex)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Replaces the constructor default with the value read from the stream, then the
                // response is marked complete.
                Brimeto.Types.Globals.UnPack<Brimeto.Types.TBool>(reader, out this.fieldisLocked);
                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                // A failed read marks the response Failed and rethrows.
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Payload-free request with function id 3, paired with ResetServiceStatus_Response.
    /// </summary>
    [Brimeto.Types.Request]
    internal class ResetServiceStatus_Request : Brimeto.Types.Devices.DeviceRequest<ResetServiceStatus_Request>
    {
        public const byte Id = 3;

        public ResetServiceStatus_Request()
        {
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return (byte)3;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "ResetServiceStatus";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return (byte)254;
            }
        }

        public override Brimeto.Types.TU16 DefaultTimeOut
        {
            get
            {
                return (Brimeto.Types.TU16)(ushort)2;
            }
        }

        /// <summary>
        /// Request body is zero bytes.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Payload-free response with function id 3; its write emits nothing and its parse marks
    /// Complete without reading.
    /// </summary>
    [Brimeto.Types.Response]
    internal class ResetServiceStatus_Response : Brimeto.Types.Devices.DeviceResponse<ResetServiceStatus_Response>
    {
        public const byte Id = 3;

        public ResetServiceStatus_Response()
        {
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return (byte)3;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "ResetServiceStatus";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return (byte)254;
            }
        }

        public override Brimeto.Types.TU16 DefaultTimeOut
        {
            get
            {
                return (Brimeto.Types.TU16)(ushort)2;
            }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// No fields to read, so parsing only records completion.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Payload-free request with function id 4 and no matching response class among these types.
    /// </summary>
    [Brimeto.Types.Request]
    internal class ReadAllOwire_Request : Brimeto.Types.Devices.DeviceRequest<ReadAllOwire_Request>
    {
        public const byte Id = 4;

        public ReadAllOwire_Request()
        {
        }

        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return (byte)4;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "ReadAllOwire";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return (byte)254;
            }
        }

        /// <summary>
        /// Default timeout value 20, ten times the value 2 used by the other requests and responses
        /// here.
        /// </summary>
        public override Brimeto.Types.TU16 DefaultTimeOut
        {
            get
            {
                return (Brimeto.Types.TU16)(ushort)20;
            }
        }

        /// <summary>
        /// No parameters, so the body is empty.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Reads nothing from the stream and marks the request Complete.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }

}
