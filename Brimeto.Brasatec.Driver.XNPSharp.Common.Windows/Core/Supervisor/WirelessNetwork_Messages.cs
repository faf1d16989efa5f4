/*
 * Defines the request and response message classes for a group of device functions: traffic
 * logging, traffic settings, log collection, capability queries, access-level unlocking, getting
 * and setting a state, and rebooting a device. Each class reports a fixed function id, name,
 * interface id and default timeout by overriding members of its DeviceRequest or DeviceResponse
 * base, and each request here shares all four with the response class of the same name. Payload
 * fields are written to a BinaryWriter by ToBinaryStream and read back from a BinaryReader by
 * ParseBinaryStream in the same order. Enum fields go through CalrivoSerializeRoot, and the other
 * fields go through their own ToBinaryStream and Globals.UnPack. Each ParseBinaryStream override
 * sets Parsed to Complete only after its last read returns, and sets it to Failed before
 * rethrowing if any step throws.
 */
using System;
using System.ComponentModel;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core;
using Brimeto.Core.SupervisorDiagnostic;
using Brimeto.Core.WirelessNetworking;
using Brimeto.Core.FileTransfer;

namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// Response for function id 12 with no payload fields, so nothing is written and nothing is
    /// read.
    /// </summary>
    [Response]
    internal class TrafficLog_Response : DeviceResponse<TrafficLog_Response>
    {
        /// <summary>
        /// Id 12 is used only by this class in this file, while each request and response pair
        /// further down shares one id.
        /// </summary>
        public const Byte Id = 12;

        public TrafficLog_Response()
            : base()
        {
        }


        /// <summary>
        /// DefaultValue(false) declares the default for tools that read System.ComponentModel
        /// attributes; the getter is fixed at false, so the property always equals its declared
        /// default.
        /// </summary>
        [DefaultValue(false)]
        public override Boolean IsInternal
        {
            get { return false; }
        }

        /// <summary>
        /// Returns the Id constant, so the function id is written only once per class.
        /// </summary>
        public override Byte Func_Id
        {
            get { return Id; }
        }

        public override String Func_Name
        {
            get { return "TrafficLog"; }
        }

        public override Byte Func_InterfaceId
        {
            // The interface id 255 is the same in every message class in this file.
            get { return 255; }
        }

        public override TU16 DefaultTimeOut
        {
            // Default timeout value, returned as a TU16; across the classes in this file it ranges
            // from 1 to 52.
            get { return 3; }
        }


        #region Serialization

        /// <summary>
        /// The response carries no fields, so the serialized payload is empty.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// With no fields there is nothing to take from reader, so the only step is marking the
        /// message Complete.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, Int32 count)
        {
            try {
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception) {
                // Failed is recorded before the bare throw, which rethrows the same exception with
                // its original stack trace, so callers get both the status and the error.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }



    /// <summary>
    /// Parameterless request for function 13; GetTrafficSettings_Response below uses the same id,
    /// name and timeout.
    /// </summary>
    [Request]
    internal class GetTrafficSettings_Request : DeviceRequest<GetTrafficSettings_Request>
    {
        public const Byte Id = 13;

        public GetTrafficSettings_Request()
            : base()
        {
        }


        [DefaultValue(false)]
        public override Boolean IsInternal
        {
            get { return false; }
        }

        public override Byte Func_Id
        {
            get { return Id; }
        }

        public override String Func_Name
        {
            get { return "GetTrafficSettings"; }
        }

        public override Byte Func_InterfaceId
        {
            get { return 255; }
        }

        public override TU16 DefaultTimeOut
        {
            // A timeout of 1 is the shortest in this file, and the matching response uses the same
            // value.
            get { return 1; }
        }


        #region Serialization

        /// <summary>
        /// No parameters are sent, so the payload written here is empty.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, Int32 count)
        {
            try {
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception) {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }



    /// <summary>
    /// Response for function 13 whose only payload field is a list of TrafficLogEntry items.
    /// </summary>
    [Response]
    internal class GetTrafficSettings_Response : DeviceResponse<GetTrafficSettings_Response>
    {
        public const Byte Id = 13;

        /// <summary>
        /// TArray backing field that serializes itself; the property converts it to and from
        /// TrafficLogEntry[] through TArray's conversions.
        /// </summary>
        TArray<TrafficLogEntry> trafficLogEntries;
        public TrafficLogEntry[] TrafficLogEntries
        {
            get { return trafficLogEntries; }
            set { trafficLogEntries = value; }
        }


        public GetTrafficSettings_Response()
            : base()
        {
            // Gives the field a new TArray so a default-constructed response has a list to write
            // or return before anything is parsed.
            trafficLogEntries = new TArray<TrafficLogEntry>();
        }

        public GetTrafficSettings_Response(TArray<TrafficLogEntry> trafficLogEntries)
            : base()
        {
            this.trafficLogEntries = trafficLogEntries;
        }


        [DefaultValue(false)]
        public override Boolean IsInternal
        {
            get { return false; }
        }

        public override Byte Func_Id
        {
            get { return Id; }
        }

        public override String Func_Name
        {
            get { return "GetTrafficSettings"; }
        }

        public override Byte Func_InterfaceId
        {
            get { return 255; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 1; }
        }


        #region Serialization

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try {
                // The array writes its own layout, and that layout must match what Globals.UnPack
                // reads back in ParseBinaryStream.
                trafficLogEntries.ToBinaryStream(writer);
            }
            catch (Exception) {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, Int32 count)
        {
            try {
                // The out parameter makes UnPack assign a newly read TArray to the field, so any
                // entries set earlier are replaced.
                Globals.UnPack(reader, out trafficLogEntries);

                // Reached only after UnPack has returned, so Complete means the whole list was
                // read.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception) {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }

    /// <summary>
    /// Marked Obsolete, so any use compiles with a warning; a parameterless request for function 14
    /// whose default timeout of 30 is far longer than most in this file.
    /// </summary>
    [Obsolete]
    [Request]
    internal class CollectLogData_Request : DeviceRequest<CollectLogData_Request>
    {
        public const byte Id = 14;


        /// <summary>
        /// No fields to set up, because the request sends no parameters.
        /// </summary>
        public CollectLogData_Request()
            : base()
        {
        }


        [DefaultValue(false)]
        public override Boolean IsInternal
        {
            get { return false; }
        }

        public override Byte Func_Id
        {
            get { return Id; }
        }

        public override String Func_Name
        {
            get { return "CollectLogData"; }
        }

        public override Byte Func_InterfaceId
        {
            get { return 255; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 30; }
        }


        #region Serialization

        /// <summary>
        /// Empty payload, like the other parameterless requests in this file.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, Int32 count)
        {
            try {
                // Nothing is read, so parsing only records Complete.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception) {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }


    /// <summary>
    /// Obsolete response for function 14 carrying a file name and a FileArea value; it overrides
    /// ToBinaryStream to write them.
    /// </summary>
    [Obsolete]
    [Response]
    internal class CollectLogData_Response : DeviceResponse<CollectLogData_Response>
    {
        public const Byte Id = 14;

        /// <summary>
        /// The file name is held in the TStringA wrapper, which writes itself in ToBinaryStream.
        /// </summary>
        TStringA fileName;
        public TStringA FileName
        {
            get { return fileName; }
            set { fileName = value; }
        }

        FileArea fileArea;
        public FileArea FileArea
        {
            get { return fileArea; }
            set { fileArea = value; }
        }


        public CollectLogData_Response()
            : base()
        {
            // Defaults are a new TStringA and FileArea.None, so a default-constructed response has
            // both fields set before it is serialized.
            fileName = new TStringA();
            fileArea = FileArea.None;
        }

        public CollectLogData_Response(
            TStringA fileName,
            FileArea fileArea
            ) : base()
        {
            this.fileName = fileName;
            this.fileArea = fileArea;
        }


        [DefaultValue(false)]
        public override Boolean IsInternal
        {
            get { return false; }
        }

        public override Byte Func_Id
        {
            get { return Id; }
        }

        public override String Func_Name
        {
            get { return "CollectLogData"; }
        }

        public override Byte Func_InterfaceId
        {
            get { return 255; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 30; }
        }


        #region Serialization

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try {
                // The name is written first and the area second; anything reading this payload
                // must follow the same order.
                fileName.ToBinaryStream(writer);
                // FileArea is an enum, so it goes through the generic WriteEnum helper instead of
                // a ToBinaryStream call on the field.
                CalrivoSerializeRoot.WriteEnum<FileArea>(fileArea, writer);
            }
            catch (Exception) {
                throw;
            }
        }
        #endregion
    }

    /// <summary>
    /// Obsolete parameterless request for function 15; GetCapabilitiesV2_Request with id 30 has the
    /// same empty payload but a default timeout of 3 instead of 2.
    /// </summary>
    [Obsolete]
    [Request]
    internal class GetCapabilities_Request : DeviceRequest<GetCapabilities_Request>
    {
        public const Byte Id = 15;


        public GetCapabilities_Request()
            : base()
        {
        }


        [DefaultValue(false)]
        public override Boolean IsInternal
        {
            get { return false; }
        }

        public override Byte Func_Id
        {
            get { return Id; }
        }

        public override String Func_Name
        {
            get { return "GetCapabilities"; }
        }

        public override Byte Func_InterfaceId
        {
            get { return 255; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 2; }
        }


        #region Serialization

        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, Int32 count)
        {
            try {
                // No fields to read, so parsing records Complete straight away.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception) {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }


    /// <summary>
    /// Obsolete response for function 15 holding two arrays, detected capability lists and actual
    /// capabilities.
    /// </summary>
    [Obsolete]
    [Response]
    internal class GetCapabilities_Response : DeviceResponse<GetCapabilities_Response>
    {
        public const Byte Id = 15;


        /// <summary>
        /// Each TArray field serializes itself, while its property exposes it as a plain array
        /// through TArray's conversions.
        /// </summary>
        TArray<Core.CommonTypes.CapabilityList> detectedCapabilities;
        public Core.CommonTypes.CapabilityList[] DetectedCapabilities
        {
            get { return detectedCapabilities; }
            set { detectedCapabilities = value; }
        }

        TArray<Core.CommonTypes.Capability> actualCapabilities;
        public Core.CommonTypes.Capability[] ActualCapabilities
        {
            get { return actualCapabilities; }
            set { actualCapabilities = value; }
        }


        public GetCapabilities_Response()
            : base()
        {
            // Both arrays start as new TArray instances so ToBinaryStream has something to write
            // on a default-constructed response.
            detectedCapabilities = new TArray<Core.CommonTypes.CapabilityList>();
            actualCapabilities = new TArray<Core.CommonTypes.Capability>();
        }

        public GetCapabilities_Response(
            TArray<Core.CommonTypes.CapabilityList> detectedCapabilities,
            TArray<Core.CommonTypes.Capability> actualCapabilities
            ) : base()
        {
            this.detectedCapabilities = detectedCapabilities;
            this.actualCapabilities = actualCapabilities;
        }


        [DefaultValue(false)]
        public override Boolean IsInternal
        {
            get { return false; }
        }

        public override Byte Func_Id
        {
            get { return Id; }
        }

        public override String Func_Name
        {
            get { return "GetCapabilities"; }
        }

        public override Byte Func_InterfaceId
        {
            get { return 255; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 2; }
        }


        #region Serialization

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try {
                // Detected lists are written before actual capabilities, and that order defines
                // the payload layout.
                detectedCapabilities.ToBinaryStream(writer);
                actualCapabilities.ToBinaryStream(writer);
            }
            catch (Exception) {
                throw;
            }
        }

        #endregion
    }



    /// <summary>
    /// Parameterless request for function 30, whose response uses the V2 capability types.
    /// </summary>
    [Request]
    internal class GetCapabilitiesV2_Request : DeviceRequest<GetCapabilitiesV2_Request>
    {
        public const Byte Id = 30;


        public GetCapabilitiesV2_Request()
            : base()
        {
        }


        [DefaultValue(false)]
        public override Boolean IsInternal
        {
            get { return false; }
        }

        public override Byte Func_Id
        {
            get { return Id; }
        }

        public override String Func_Name
        {
            get { return "GetCapabilitiesV2"; }
        }

        public override Byte Func_InterfaceId
        {
            get { return 255; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 3; }
        }


        #region Serialization

        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, Int32 count)
        {
            try {
                // The request has no fields, so the only step is marking Complete.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception) {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }


    /// <summary>
    /// Response for function 30 with the same two-array layout as GetCapabilities_Response but V2
    /// element types, and with both writing and parsing overridden.
    /// </summary>
    [Response]
    internal class GetCapabilitiesV2_Response : DeviceResponse<GetCapabilitiesV2_Response>
    {
        public const Byte Id = 30;


        TArray<Core.CommonTypes.CapabilityListV2> detectedCapabilities;
        public Core.CommonTypes.CapabilityListV2[] DetectedCapabilities
        {
            get { return detectedCapabilities; }
            set { detectedCapabilities = value; }
        }

        TArray<Core.CommonTypes.CapabilityV2> actualCapabilities;
        public Core.CommonTypes.CapabilityV2[] ActualCapabilities
        {
            get { return actualCapabilities; }
            set { actualCapabilities = value; }
        }


        public GetCapabilitiesV2_Response()
            : base()
        {
            // New TArray instances give a default-constructed response two arrays to serialize.
            detectedCapabilities = new TArray<Core.CommonTypes.CapabilityListV2>();
            actualCapabilities = new TArray<Core.CommonTypes.CapabilityV2>();
        }

        public GetCapabilitiesV2_Response(
            TArray<Core.CommonTypes.CapabilityListV2> detectedCapabilities,
            TArray<Core.CommonTypes.CapabilityV2> actualCapabilities
            ) : base()
        {
            this.detectedCapabilities = detectedCapabilities;
            this.actualCapabilities = actualCapabilities;
        }


        [DefaultValue(false)]
        public override Boolean IsInternal
        {
            get { return false; }
        }

        public override Byte Func_Id
        {
            get { return Id; }
        }

        public override String Func_Name
        {
            get { return "GetCapabilitiesV2"; }
        }

        public override Byte Func_InterfaceId
        {
            get { return 255; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 3; }
        }


        #region Serialization

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try {
                // Detected then actual: this write order must stay the same as the read order in
                // ParseBinaryStream.
                detectedCapabilities.ToBinaryStream(writer);
                actualCapabilities.ToBinaryStream(writer);
            }
            catch (Exception) {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, Int32 count)
        {
            try {
                // If the second UnPack throws, detectedCapabilities already holds the newly read
                // lists while Parsed is set to Failed and the exception is rethrown.
                Globals.UnPack(reader, out detectedCapabilities);
                Globals.UnPack(reader, out actualCapabilities);

                // Complete is set only after both arrays have been read.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception) {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }



    /// <summary>
    /// Request for function 16 carrying a requested InstrumentAccessLevel and a TU32 key.
    /// </summary>
    [Request]
    internal class UnlockAccessLevel_Request : DeviceRequest<UnlockAccessLevel_Request>
    {
        public const Byte Id = 16;

        Core.CommonTypes.InstrumentAccessLevel requestedLevel;
        public Core.CommonTypes.InstrumentAccessLevel RequestedLevel
        {
            get { return requestedLevel; }
            set { requestedLevel = value; }
        }

        TU32 key;
        public TU32 Key
        {
            get { return key; }
            set { key = value; }
        }


        public UnlockAccessLevel_Request() 
            : base()
        {
            // Defaults to InstrumentAccessLevel.Locked and a new TU32, so a request built with
            // this constructor asks for Locked unless the properties are set.
            requestedLevel = Core.CommonTypes.InstrumentAccessLevel.Locked;
            key = new TU32();
        }

        public UnlockAccessLevel_Request(
            Core.CommonTypes.InstrumentAccessLevel requestedLevel,
            TU32 key
            ) : base()
        {
            this.requestedLevel = requestedLevel;
            this.key = key;
        }


        [DefaultValue(false)]
        public override Boolean IsInternal
        {
            get { return false; }
        }

        public override Byte Func_Id
        {
            get { return Id; }
        }

        public override String Func_Name
        {
            get { return "UnlockAccessLevel"; }
        }

        public override Byte Func_InterfaceId
        {
            get { return 255; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 3; }
        }


        #region Serialization

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try {
                // The level enum is written first and the key second; ParseBinaryStream reads them
                // in the same order.
                CalrivoSerializeRoot.WriteEnum<Core.CommonTypes.InstrumentAccessLevel>(requestedLevel, writer);
                key.ToBinaryStream(writer);
            }
            catch (Exception) {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, Int32 count)
        {
            try {
                // ReadEnum's result is cast back to InstrumentAccessLevel, and then the key is
                // unpacked through its out parameter.
                requestedLevel = (Core.CommonTypes.InstrumentAccessLevel)CalrivoSerializeRoot.ReadEnum<Core.CommonTypes.InstrumentAccessLevel>(reader);
                Globals.UnPack(reader, out key);

                // Complete is set only once both the level and the key have been read.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception) {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }


    /// <summary>
    /// Response for function 16 with no fields, so its payload is empty in both directions.
    /// </summary>
    [Response]
    internal class UnlockAccessLevel_Response : DeviceResponse<UnlockAccessLevel_Response>
    {
        public const Byte Id = 16;


        public UnlockAccessLevel_Response()
            : base()
        {
        }


        [DefaultValue(false)]
        public override Boolean IsInternal
        {
            get { return false; }
        }

        public override Byte Func_Id
        {
            get { return Id; }
        }

        public override String Func_Name
        {
            get { return "UnlockAccessLevel"; }
        }

        public override Byte Func_InterfaceId
        {
            get { return 255; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 3; }
        }


        #region Serialization

        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, Int32 count)
        {
            try {
                // There is nothing to read, so parsing just records Complete.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception) {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }



    /// <summary>
    /// Request for function 17 carrying two StateId values, a target state and an expected state.
    /// </summary>
    [Request]
    internal class SetState_Request : DeviceRequest<SetState_Request>
    {
        public const Byte Id = 17;

        StateId targetState;
        public StateId TargetState
        {
            get { return targetState; }
            set { targetState = value; }
        }

        StateId expectedState;
        public StateId ExpectedState
        {
            get { return expectedState; }
            set { expectedState = value; }
        }


        public SetState_Request()
            : base()
        {
            // Both states default to StateId.None until they are set through the properties or the
            // second constructor.
            targetState = StateId.None;
            expectedState = StateId.None;
        }

        public SetState_Request(
            StateId targetState,
            StateId expectedState
            ) : base()
        {
            this.targetState = targetState;
            this.expectedState = expectedState;
        }


        [DefaultValue(false)]
        public override Boolean IsInternal
        {
            get { return false; }
        }

        public override Byte Func_Id
        {
            get { return Id; }
        }

        public override String Func_Name
        {
            get { return "SetState"; }
        }

        public override Byte Func_InterfaceId
        {
            get { return 255; }
        }

        public override TU16 DefaultTimeOut
        {
            // 52 is the largest default timeout in this file, and SetState_Response uses the same
            // value.
            get { return 52; }
        }


        #region Serialization

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try {
                // The target is written before the expected state; swapping these writes without
                // swapping the reads would exchange the two values when the payload is parsed.
                CalrivoSerializeRoot.WriteEnum<StateId>(targetState, writer);
                CalrivoSerializeRoot.WriteEnum<StateId>(expectedState, writer);
            }
            catch (Exception) {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, Int32 count)
        {
            try {
                // Each ReadEnum result is cast back to StateId, and the reads follow the write
                // order of target then expected.
                targetState = (StateId)CalrivoSerializeRoot.ReadEnum<StateId>(reader);
                expectedState = (StateId)CalrivoSerializeRoot.ReadEnum<StateId>(reader);

                Parsed = ParsedStatus.Complete;
            }
            catch (Exception) {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }


    /// <summary>
    /// Response for function 17 with no payload, sharing the request's timeout of 52.
    /// </summary>
    [Response]
    internal class SetState_Response : DeviceResponse<SetState_Response>
    {
        public const Byte Id = 17;


        public SetState_Response()
            : base()
        {
        }


        [DefaultValue(false)]
        public override Boolean IsInternal
        {
            get { return false; }
        }

        public override Byte Func_Id
        {
            get { return Id; }
        }

        public override String Func_Name
        {
            get { return "SetState"; }
        }

        public override Byte Func_InterfaceId
        {
            get { return 255; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 52; }
        }


        #region Serialization

        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, Int32 count)
        {
            try {
                // No fields, so parsing only records Complete.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception) {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }



    /// <summary>
    /// Parameterless request for function 18, with a default timeout of 3.
    /// </summary>
    [Request]
    internal class GetState_Request : DeviceRequest<GetState_Request>
    {
        public const Byte Id = 18;


        public GetState_Request()
            : base()
        {
        }


        [DefaultValue(false)]
        public override Boolean IsInternal
        {
            get { return false; }
        }

        public override Byte Func_Id
        {
            get { return Id; }
        }

        public override String Func_Name
        {
            get { return "GetState"; }
        }

        public override Byte Func_InterfaceId
        {
            get { return 255; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 3; }
        }


        #region Serialization

        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, Int32 count)
        {
            try {
                // With nothing to read, parsing records Complete at once.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception) {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }


    /// <summary>
    /// Response for function 18 holding one state value as a TU8, not as the StateId enum that
    /// SetState_Request uses.
    /// </summary>
    [Response]
    internal class GetState_Response : DeviceResponse<GetState_Response>
    {
        public const Byte Id = 18;

        TU8 stateId;
        public TU8 StateId
        {
            get { return stateId; }
            set { stateId = value; }
        }


        public GetState_Response()
            : base()
        {
            // Starts as a new TU8 so ToBinaryStream has a value to write before any parse.
            stateId = new TU8();
        }

        public GetState_Response(
            TU8 stateId
            ) : base()
        {
            this.stateId = stateId;
        }


        [DefaultValue(false)]
        public override Boolean IsInternal
        {
            get { return false; }
        }

        public override Byte Func_Id
        {
            get { return Id; }
        }

        public override String Func_Name
        {
            get { return "GetState"; }
        }

        public override Byte Func_InterfaceId
        {
            get { return 255; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 3; }
        }


        #region Serialization

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try {
                // The single TU8 is the whole payload, read back by the one UnPack call in
                // ParseBinaryStream.
                stateId.ToBinaryStream(writer);
            }
            catch (Exception) {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, Int32 count)
        {
            try {
                // Replaces stateId with the value read from the stream; Complete follows only if
                // that read returns.
                Globals.UnPack(reader, out stateId);

                Parsed = ParsedStatus.Complete;
            }
            catch (Exception) {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }



    /// <summary>
    /// Request for function 19 carrying a device type, a device serial and option flags as TU8,
    /// TU32 and TU8 fields.
    /// </summary>
    [Request]
    internal class RebootDevice_Request : DeviceRequest<RebootDevice_Request>
    {
        public const Byte Id = 19;

        TU8 deviceType;
        public TU8 DeviceType
        {
            get { return deviceType; }
            set { deviceType = value; }
        }

        TU32 deviceSerial;
        public TU32 DeviceSerial
        {
            get { return deviceSerial; }
            set { deviceSerial = value; }
        }

        TU8 optionFlags;
        public TU8 OptionFlags
        {
            get { return optionFlags; }
            set { optionFlags = value; }
        }


        public RebootDevice_Request()
            : base()
        {
            // All three fields start as new wrapper instances, so a request built with this
            // constructor can be serialized without setting them first.
            deviceType = new TU8();
            deviceSerial = new TU32();
            optionFlags = new TU8();
        }

        public RebootDevice_Request(
            TU8 deviceType, 
            TU32 deviceSerial, 
            TU8 optionFlags
            ) : base()
        {
            this.deviceType = deviceType;
            this.deviceSerial = deviceSerial;
            this.optionFlags = optionFlags;
        }


        [DefaultValue(false)]
        public override Boolean IsInternal
        {
            get { return false; }
        }

        public override Byte Func_Id
        {
            get { return Id; }
        }

        public override String Func_Name
        {
            get { return "RebootDevice"; }
        }

        public override Byte Func_InterfaceId
        {
            get { return 255; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 3; }
        }


        #region Serialization

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try {
                // The order type, serial, flags defines the payload, and the three UnPack calls in
                // ParseBinaryStream read it in the same order.
                deviceType.ToBinaryStream(writer);
                deviceSerial.ToBinaryStream(writer);
                optionFlags.ToBinaryStream(writer);
            }
            catch (Exception) {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, Int32 count)
        {
            try {
                // Each UnPack reads one field in write order; if a later read throws, the earlier
                // fields are already replaced and Parsed is set to Failed.
                Globals.UnPack(reader, out deviceType);
                Globals.UnPack(reader, out deviceSerial);
                Globals.UnPack(reader, out optionFlags);

                // Complete is reached only after all three fields have been read.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception) {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }


    /// <summary>
    /// Response for function 19 with no payload, sharing the request's default timeout of 3.
    /// </summary>
    [Response]
    internal class RebootDevice_Response : DeviceResponse<RebootDevice_Response>
    {
        public const Byte Id = 19;


        public RebootDevice_Response()
            : base()
        {
        }


        [DefaultValue(false)]
        public override Boolean IsInternal
        {
            get { return false; }
        }

        public override Byte Func_Id
        {
            get { return Id; }
        }

        public override String Func_Name
        {
            get { return "RebootDevice"; }
        }

        public override Byte Func_InterfaceId
        {
            get { return 255; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 3; }
        }


        #region Serialization

        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, Int32 count)
        {
            try {
                // Nothing is read, so the only step is marking the response Complete.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception) {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }
}
