using System;
using System.Linq;
using System.IO;
using System.ComponentModel;
using System.Diagnostics.CodeAnalysis;
using Brimeto.Types;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.SupervisorDiagnostic;

#pragma warning disable 1591
namespace Brimeto.Core.XnpInternal
{
   [Request]
   [System.Obsolete]
   internal class GetCapabilities_Request : Brimeto.Types.Devices.DeviceRequest<GetCapabilities_Request>
   {
      /// <summary>
      /// Id 111 is shared with GetCapabilities_Response. Both classes are marked Obsolete, and
      /// GetCapabilitiesV2 uses id 116.
      /// </summary>
      public const byte Id = 111;
                  
      #region Constructor(s)
      public GetCapabilities_Request()
      {
      }

      #endregion Constructor(s)
      
      #region Properties

      [DefaultValue(false)]
      public override bool IsInternal
      {
         get { return false; }
      }

      public override byte Func_Id
      {
         get { return (byte)111; }
      }

      public override string Func_Name
      {
         get{ return "GetCapabilities"; }
      }

      public override byte Func_InterfaceId
      {
         get{ return (byte)1; }
      }

      public override Brimeto.Types.TU16 DefaultTimeOut
      {
         get { return (ushort)2; }
      }

      #endregion Properties

      /// <summary>
      /// Write the message to a stream
      /// </summary>
      /// <param name="writer"> The stream to write to </param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
      }

      /// <summary>
      /// Parse the message from a stream
      /// </summary>
      /// <param name="reader"> The stream to parse from</param>
      /// <param name="count"> Counting the number of read bytes </param>
      public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
      {
         try
         {
            // This request has no payload. Parsing only records completion, and the reader is left
            // untouched.
            Parsed = ParsedStatus.Complete;
         }
         catch (System.Exception)
         {
            Parsed = ParsedStatus.Failed;
            throw;
         }
      }
   }

   [Response]
   [System.Obsolete]
   internal class GetCapabilities_Response : Brimeto.Types.Devices.DeviceResponse<GetCapabilities_Response>
   {
      /// <summary>
      /// The element type is Capability. GetCapabilitiesV2_Response carries CapabilityV2 under id
      /// 116 instead, so the two replies cannot be parsed with each other's types.
      /// </summary>
      private Brimeto.Types.TArray<Brimeto.Core.CommonTypes.Capability>  _capabilityArray;

      public const byte Id = 111;
            
      #region Constructor(s)

      /// <summary>
      /// Default contructor of the class to indicate custom construction.
      /// </summary>
      public GetCapabilities_Response()
      {
         // An empty array means that a response built with the default constructor serializes as a
         // zero-length capability list rather than failing on a null field.
         _capabilityArray = new Brimeto.Types.TArray<Brimeto.Core.CommonTypes.Capability>();
      }
      
      /// <summary>
      /// Preferred construction of the class.
      /// </summary>
      /// <param name="capabilityArray"></param>
      public GetCapabilities_Response( Brimeto.Types.TArray<Brimeto.Core.CommonTypes.Capability> capabilityArray)
      {
         // The given array is stored without conversion. A null passed here makes ToBinaryStream
         // throw on its first line.
         _capabilityArray = capabilityArray;
      }

      #endregion Constructor(s)


      #region Old Properties
      /// Get and set CapabilityArray
      /// </summary>
      public Brimeto.Core.CommonTypes.Capability[] CapabilityArray
      {
         // The getter converts the internal TArray into a plain Capability array for callers, and
         // the setter converts a plain array back. The wire format always goes through the TArray
         // field, never through this property.
         get { return (Brimeto.Core.CommonTypes.Capability[])_capabilityArray; }
         set{ _capabilityArray = (Brimeto.Types.TArray<Brimeto.Core.CommonTypes.Capability>)value;}
      }
      #endregion Properties


      #region New Properties
      [DefaultValue(false)]
      public override bool IsInternal
      {
         get { return false; }
      }

      public override byte Func_Id
      {
         get { return (byte)111; }
      }

      public override string Func_Name
      {
         get{ return "GetCapabilities"; }
      }

      public override byte Func_InterfaceId
      {
         get{ return (byte)1; }
      }

      public override Brimeto.Types.TU16 DefaultTimeOut
      {
         get { return (ushort)2; }
      }
      #endregion New Properties

      /// <summary>
      /// Write the message to a stream
      /// </summary>
      /// <param name="writer"> The stream to write to </param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
     
         try
         {         
           // The entire payload is the capability array in TArray's own encoding. UnPack in
           // ParseBinaryStream must read back that same encoding.
           _capabilityArray.ToBinaryStream(writer);
         }
         catch (System.Exception)
         {
            throw;
         }
      }

      /// <summary>
      /// Parse the message from a stream
      /// </summary>
      /// <param name="reader"> The stream to parse from</param>
      /// <param name="count"> Counting the number of read bytes </param>
      public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
      {
         try
         {         
            // UnPack replaces _capabilityArray with a newly parsed array. Whatever the constructor
            // or the setter stored before is discarded, and count does not bound how many elements
            // are read.
            Brimeto.Types.Globals.UnPack(reader, out _capabilityArray);
            Parsed = ParsedStatus.Complete;
         }
         catch (System.Exception)
         {
            Parsed = ParsedStatus.Failed;
            throw;
         }
      }
   }

   /// <summary>
   /// User request to verify sync time.
   /// </summary>
   [Request]
   internal class VerifySyncTime_Request : Brimeto.Types.Devices.DeviceRequest<VerifySyncTime_Request>
   {
      private Brimeto.Types.TU32 _captureTimeout;
      public const byte Id = 115;
            
      #region Constructor(s)
      public VerifySyncTime_Request()
      {
         // A default TU32 is created so that ToBinaryStream has a value to write even when no
         // timeout was supplied.
         _captureTimeout = new Brimeto.Types.TU32();
      }
      
      public VerifySyncTime_Request(Brimeto.Types.TU32 captureTimeout)
      {
         // The supplied TU32 is kept by reference. The CaptureTimeout setter replaces it the same
         // way.
         _captureTimeout = captureTimeout;
      }
      #endregion Constructor(s)

      #region Properties

      public Brimeto.Types.TU32 CaptureTimeout
      {
         get { return _captureTimeout; }
         set { _captureTimeout = value; }
      }

      [DefaultValue(false)]
      public override bool IsInternal
      {
         get { return false; }
      }

      public override byte Func_Id
      {
         get { return (byte)115; }
      }

      public override string Func_Name
      {
         get{ return "VerifySyncTime"; }
      }

      public override byte Func_InterfaceId
      {
         get{ return (byte)1; }
      }

      public override Brimeto.Types.TU16 DefaultTimeOut
      {
         get { return (ushort)3; }
      }

      #endregion Properties

      /// <summary>
      /// Write the message to a stream
      /// </summary>
      /// <param name="writer"> The stream to write to </param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
     
         try
         {         
           // The payload is a single TU32. ParseBinaryStream reads exactly this one value back, so
           // the request's layout is symmetric.
           _captureTimeout.ToBinaryStream(writer);
         }
         catch (System.Exception)
         {
            throw;
         }
      }

      /// <summary>
      /// Parse the message from a stream
      /// </summary>
      /// <param name="reader"> The stream to parse from</param>
      /// <param name="count"> Counting the number of read bytes </param>
      public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
      {
         try
         {         
            // UnPack overwrites _captureTimeout with the parsed value. If the read fails, the
            // field keeps its previous value and Parsed becomes Failed.
            Brimeto.Types.Globals.UnPack(reader, out _captureTimeout);
            Parsed = ParsedStatus.Complete;
         }
         catch (System.Exception)
         {
            Parsed = ParsedStatus.Failed;
            throw;
         }
      }
   }

   [Response]
   internal class VerifySyncTime_Response : Brimeto.Types.Devices.DeviceResponse<VerifySyncTime_Response>
   {
      /// <summary>
      /// This id equals VerifySyncTime_Request's Id of 115 and must stay in step with Func_Id
      /// below.
      /// </summary>
      public const byte Id = 115;
            
      #region Constructor(s)
      public VerifySyncTime_Response()
      {
      }

      #endregion Constructor(s)

      #region Properties
      [DefaultValue(false)]
      public override bool IsInternal
      {
         get { return false; }
      }

      public override byte Func_Id
      {
         get { return (byte)115; }
      }

      public override string Func_Name
      {
         get{ return "VerifySyncTime"; }
      }

      public override byte Func_InterfaceId
      {
         get{ return (byte)1; }
      }

      public override Brimeto.Types.TU16 DefaultTimeOut
      {
         get { return (ushort)3; }
      }

      #endregion Properties

      /// <summary>
      /// Write the message to a stream
      /// </summary>
      /// <param name="writer"> The stream to write to </param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
      }

      /// <summary>
      /// Parse the message from a stream
      /// </summary>
      /// <param name="reader"> The stream to parse from</param>
      /// <param name="count"> Counting the number of read bytes </param>
      public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
      {
         try
         {         
            // The verify reply has no body. Only its arrival, matched by id 115, completes the
            // exchange.
            Parsed = ParsedStatus.Complete;
         }
         catch (System.Exception)
         {
            Parsed = ParsedStatus.Failed;
            throw;
         }
      }
   }

   /// <summary>
   /// Command to get the SyncTime from all devices
   /// </summary>
   [Request]
   internal class GetSyncTime_Request : Brimeto.Types.Devices.DeviceRequest<GetSyncTime_Request>
   {
      public const byte Id = 113;
            
      #region Constructor(s)
      public GetSyncTime_Request()
      {
      }

      #endregion Constructor(s)

      #region Properties

      [DefaultValue(false)]
      public override bool IsInternal
      {
         get { return false; }
      }

      public override byte Func_Id
      {
         get { return (byte)113; }
      }

      public override string Func_Name
      {
         get{ return "GetSyncTime"; }
      }

      public override byte Func_InterfaceId
      {
         get{ return (byte)1; }
      }

      public override Brimeto.Types.TU16 DefaultTimeOut
      {
         get { return (ushort)3; }
      }

      #endregion Properties

      /// <summary>
      /// Write the message to a stream
      /// </summary>
      /// <param name="writer"> The stream to write to </param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
      }

      /// <summary>
      /// Parse the message from a stream
      /// </summary>
      /// <param name="reader"> The stream to parse from</param>
      /// <param name="count"> Counting the number of read bytes </param>
      public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
      {
         try
         {         
            // GetSyncTime_Request carries no fields, so nothing is read and the reader position
            // does not move.
            Parsed = ParsedStatus.Complete;
         }
         catch (System.Exception)
         {
            Parsed = ParsedStatus.Failed;
            throw;
         }
      }
   }

   [Response]
   internal class GetSyncTime_Response : Brimeto.Types.Devices.DeviceResponse<GetSyncTime_Response>
   {
      private Brimeto.Types.TArray<UnitSyncTime>  _unit;

      public const byte Id = 113;
            
      #region Constructor(s)

      /// <summary>
      /// Default contructor of the class to indicate custom construction.
      /// </summary>
      public GetSyncTime_Response()
      {
         // An empty TArray lets a default-constructed reply serialize as a zero-element list.
         _unit = new Brimeto.Types.TArray<UnitSyncTime>();
      }
      
      /// <summary>
      /// Preferred construction of the class.
      /// </summary>
      /// <param name="unit"></param>
      public GetSyncTime_Response( Brimeto.Types.TArray<UnitSyncTime>  unit)
      {
         _unit = unit;
      }

      #endregion Constructor(s)
      #region Old Properties
      /// Get and set Unit
      /// </summary>
      public UnitSyncTime[] Unit
      {
         // This converts between TArray and a plain UnitSyncTime array. Only _unit is ever written
         // to or read from the stream.
         get { return (UnitSyncTime[])_unit; }
         set{ _unit = (Brimeto.Types.TArray<UnitSyncTime>)value;}
      }
      #endregion Old Properties

      #region New Properties
      [DefaultValue(false)]
      public override bool IsInternal
      {
         get { return false; }
      }

      public override byte Func_Id
      {
         get { return (byte)113; }
      }

      public override string Func_Name
      {
         get{ return "GetSyncTime"; }
      }

      public override byte Func_InterfaceId
      {
         get{ return (byte)1; }
      }

      public override Brimeto.Types.TU16 DefaultTimeOut
      {
         get { return (ushort)3; }
      }
      #endregion New Properties

      /// <summary>
      /// Write the message to a stream
      /// </summary>
      /// <param name="writer"> The stream to write to </param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
     
         try
         {         
           // The whole reply is the TArray of UnitSyncTime values. Adding a field before or after
           // it changes the layout that UnPack expects.
           _unit.ToBinaryStream(writer);
         }
         catch (System.Exception)
         {
            throw;
         }
      }

      /// <summary>
      /// Parse the message from a stream
      /// </summary>
      /// <param name="reader"> The stream to parse from</param>
      /// <param name="count"> Counting the number of read bytes </param>
      public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
      {
         try
         {         
            // This reads one UnitSyncTime entry per element of the TArray encoding. UnPack
            // replaces _unit completely, so an earlier array is never merged with the new one.
            Brimeto.Types.Globals.UnPack(reader, out _unit);
            Parsed = ParsedStatus.Complete;
         }
         catch (System.Exception)
         {
            Parsed = ParsedStatus.Failed;
            throw;
         }
      }
   }

   /// <summary>
   /// Command to get the firmware version
   /// </summary>
   [Request]
   internal class GetFirmwareVersion_Request : Brimeto.Types.Devices.DeviceRequest<GetFirmwareVersion_Request>
   {
      /// <summary>
      /// Id 114 is shared by the firmware request and response. It must match both Func_Id
      /// properties.
      /// </summary>
      public const byte Id = 114;
            
      #region Constructor(s)
      public GetFirmwareVersion_Request()
      {
      }

      #endregion Constructor(s)

      #region Properties

      [DefaultValue(false)]
      public override bool IsInternal
      {
         get { return false; }
      }

      public override byte Func_Id
      {
         get { return (byte)114; }
      }

      public override string Func_Name
      {
         get{ return "GetFirmwareVersion"; }
      }

      public override byte Func_InterfaceId
      {
         get{ return (byte)1; }
      }

      public override Brimeto.Types.TU16 DefaultTimeOut
      {
         get { return (ushort)3; }
      }

      #endregion Properties

      /// <summary>
      /// Write the message to a stream
      /// </summary>
      /// <param name="writer"> The stream to write to </param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
      }

      /// <summary>
      /// Parse the message from a stream
      /// </summary>
      /// <param name="reader"> The stream to parse from</param>
      /// <param name="count"> Counting the number of read bytes </param>
      public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
      {
         try
         {         
            // The firmware request has no payload, so completion is recorded without reading
            // anything.
            Parsed = ParsedStatus.Complete;
         }
         catch (System.Exception)
         {
            Parsed = ParsedStatus.Failed;
            throw;
         }
      }
   }

   [Response]
   internal class GetFirmwareVersion_Response : Brimeto.Types.Devices.DeviceResponse<GetFirmwareVersion_Response>
   {
      private Brimeto.Types.TU8  _deviceType;
      private Brimeto.Types.TStringA  _display;
      private Brimeto.Core.CommonTypes.VersionNumber  _version;
      private Brimeto.Types.TU32  _revision;
      private Brimeto.Types.TArray<FirmwarePart>  _subParts;


      public const byte Id = 114;
            
      #region Constructor(s)

      /// <summary>
      /// Default contructor of the class to indicate custom construction.
      /// </summary>
      public GetFirmwareVersion_Response()
      {
         // Every field gets a fresh empty value, so none of the five properties returns null after
         // default construction.
         _deviceType = new Brimeto.Types.TU8();
         _display = new Brimeto.Types.TStringA();
         _version = new Brimeto.Core.CommonTypes.VersionNumber();
         _revision = new Brimeto.Types.TU32();
         _subParts = new Brimeto.Types.TArray<FirmwarePart>();
      }
      
      /// <summary>
      /// Preferred construction of the class.
      /// </summary>
      /// <param name="deviceType"></param>
      /// <param name="display"></param>
      /// <param name="version"></param>
      /// <param name="revision"></param>
      /// <param name="subParts"></param>
      public GetFirmwareVersion_Response( Brimeto.Types.TU8  deviceType,  Brimeto.Types.TStringA  display,  Brimeto.Core.CommonTypes.VersionNumber  version,  Brimeto.Types.TU32  revision,  Brimeto.Types.TArray<FirmwarePart>  subParts)
      {
         // All five values are stored as given. The caller's objects become this reply's state,
         // with no conversion except through the SubParts property.
         _deviceType = deviceType;
         _display = display;
         _version = version;
         _revision = revision;
         _subParts = subParts;
      }

      #endregion Constructor(s)

      #region Properties
      /// Get and set DeviceType
      /// </summary>
      public Brimeto.Types.TU8 DeviceType
      {
         get { return _deviceType; }
         set{ _deviceType = value;}
      }
      
      /// <summary>
      /// Get and set Display
      /// </summary>
      public Brimeto.Types.TStringA Display
      {
         get { return _display; }
         set{ _display = value;}
      }
      
      /// <summary>
      /// Get and set Version
      /// </summary>
      public Brimeto.Core.CommonTypes.VersionNumber Version
      {
         get { return _version; }
         set{ _version = value;}
      }
      
      /// <summary>
      /// Get and set Revision
      /// </summary>
      public Brimeto.Types.TU32 Revision
      {
         get { return _revision; }
         set{ _revision = value;}
      }
      
      /// <summary>
      /// Get and set SubParts
      /// </summary>
      public FirmwarePart[] SubParts
      {
         // SubParts exposes the TArray as a plain FirmwarePart array, and its setter wraps an
         // array back into TArray.
         get { return (FirmwarePart[])_subParts; }
         set{ _subParts = (Brimeto.Types.TArray<FirmwarePart>)value;}
      }
      #endregion Properties

      #region New Properties
      [DefaultValue(false)]
      public override bool IsInternal
      {
         get { return false; }
      }

      public override byte Func_Id
      {
         get { return (byte)114; }
      }

      public override string Func_Name
      {
         get{ return "GetFirmwareVersion"; }
      }

      public override byte Func_InterfaceId
      {
         get{ return (byte)1; }
      }

      public override Brimeto.Types.TU16 DefaultTimeOut
      {
         get { return (ushort)3; }
      }
      #endregion
   }

   [Request]
   internal class GetCapabilitiesV2_Request : Brimeto.Types.Devices.DeviceRequest<GetCapabilitiesV2_Request>
   {
      /// <summary>
      /// Id 116 is shared with GetCapabilitiesV2_Response, and both use interface 1 and a timeout
      /// of 2.
      /// </summary>
      public const byte Id = 116;
            
      #region Constructor(s)
      public GetCapabilitiesV2_Request()
      {
      }

      #endregion Constructor(s)
      
      #region Properties

      [DefaultValue(false)]
      public override bool IsInternal
      {
         get { return false; }
      }

      public override byte Func_Id
      {
         get { return (byte)116; }
      }

      public override string Func_Name
      {
         get{ return "GetCapabilitiesV2"; }
      }

      public override byte Func_InterfaceId
      {
         get{ return (byte)1; }
      }

      public override Brimeto.Types.TU16 DefaultTimeOut
      {
         // The timeout is 2, the same as the obsolete GetCapabilities pair and lower than the 3
         // used elsewhere in this file.
         get { return (ushort)2; }
      }

      #endregion Properties

      /// <summary>
      /// Write the message to a stream
      /// </summary>
      /// <param name="writer"> The stream to write to </param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
      }

      /// <summary>
      /// Parse the message from a stream
      /// </summary>
      /// <param name="reader"> The stream to parse from</param>
      /// <param name="count"> Counting the number of read bytes </param>
      public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
      {
         try
         {
            // The request has no body. Parsing marks it complete without reading.
            Parsed = ParsedStatus.Complete;
         }
         catch (System.Exception)
         {
            Parsed = ParsedStatus.Failed;
            throw;
         }
      }
   }

   [Response]
   internal class GetCapabilitiesV2_Response : Brimeto.Types.Devices.DeviceResponse<GetCapabilitiesV2_Response>
   {
      private Brimeto.Types.TArray<Brimeto.Core.CommonTypes.CapabilityV2>  _capabilityArray;

      public const byte Id = 116;
            
      #region Constructor(s)

      /// <summary>
      /// Default contructor of the class to indicate custom construction.
      /// </summary>
      public GetCapabilitiesV2_Response()
      {
         // Starting with an empty array keeps the default-constructed reply serializable as a
         // zero-length list.
         _capabilityArray = new Brimeto.Types.TArray<Brimeto.Core.CommonTypes.CapabilityV2>();
      }
      
      /// <summary>
      /// Preferred construction of the class.
      /// </summary>
      /// <param name="capabilityArray"></param>
      public GetCapabilitiesV2_Response( Brimeto.Types.TArray<Brimeto.Core.CommonTypes.CapabilityV2> capabilityArray)
      {
         _capabilityArray = capabilityArray;
      }

      #endregion Constructor(s)


      #region Old Properties
      /// Get and set CapabilityArray
      /// </summary>
      public Brimeto.Core.CommonTypes.CapabilityV2[] CapabilityArray
      {
         // The cast turns the internal TArray into a plain CapabilityV2 array. The setter wraps a
         // plain array back into TArray for serialization.
         get { return (Brimeto.Core.CommonTypes.CapabilityV2[])_capabilityArray; }
         set{ _capabilityArray = (Brimeto.Types.TArray<Brimeto.Core.CommonTypes.CapabilityV2>)value;}
      }
      #endregion Properties


      #region New Properties
      [DefaultValue(false)]
      public override bool IsInternal
      {
         get { return false; }
      }

      public override byte Func_Id
      {
         get { return (byte)116; }
      }

      public override string Func_Name
      {
         get{ return "GetCapabilitiesV2"; }
      }

      public override byte Func_InterfaceId
      {
         get{ return (byte)1; }
      }

      public override Brimeto.Types.TU16 DefaultTimeOut
      {
         get { return (ushort)2; }
      }
      #endregion New Properties

      /// <summary>
      /// Write the message to a stream
      /// </summary>
      /// <param name="writer"> The stream to write to </param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
     
         try
         {         
           _capabilityArray.ToBinaryStream(writer);
         }
         catch (System.Exception)
         {
            throw;
         }
      }

      /// <summary>
      /// Parse the message from a stream
      /// </summary>
      /// <param name="reader"> The stream to parse from</param>
      /// <param name="count"> Counting the number of read bytes </param>
      public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
      {
         try
         {         
            // This parses the CapabilityV2 element layout. The encoding must match what
            // ToBinaryStream writes through _capabilityArray.
            Brimeto.Types.Globals.UnPack(reader, out _capabilityArray);
            Parsed = ParsedStatus.Complete;
         }
         catch (System.Exception)
         {
            Parsed = ParsedStatus.Failed;
            throw;
         }
      }
   }

   /// <summary>
   /// A command to tell the device that a power state change is about to occur.
   /// </summary>
   [Request]
   internal class PrepareStateChange_Request : Brimeto.Types.Devices.DeviceRequest<PrepareStateChange_Request>
   {
      private Brimeto.Types.TU32  _flags;
      /// <summary>
      /// The id of the state that we are about to transition to.
      /// </summary>
      private DevicePowerState _targetStateId;
      
      /// <summary>
      /// Id 117 pairs this request with PrepareStateChange_Response and must match Func_Id.
      /// </summary>
      public const byte Id = 117;
            
      #region Constructor(s)
      public PrepareStateChange_Request()
      {
         // The flags start at zero and the target starts at None. A request built with the
         // parameterless constructor therefore still serializes a defined eight-part layout
         // instead of touching null fields.
         _flags = new Brimeto.Types.TU32((uint)0);
         _targetStateId = DevicePowerState.None;
      }
      
      public PrepareStateChange_Request(Brimeto.Types.TU32  flags, DevicePowerState targetStateId)
      {
         // The caller's TU32 is stored as given. Changing the object passed in afterwards can
         // change what this request writes.
         _flags = flags;
         _targetStateId = targetStateId;
      }
      #endregion Constructor(s)

      #region Properties
      public Brimeto.Types.TU32 Flags
      {
         get { return _flags; }
         set { _flags = value; }
      }

      public DevicePowerState TargetStateId
      {
         get { return _targetStateId; }
         set { _targetStateId = value; }
      }

      [DefaultValue(false)]
      public override bool IsInternal
      {
         get { return false; }
      }

      public override byte Func_Id
      {
         get { return (byte)117; }
      }

      public override string Func_Name
      {
         get{ return "PrepareStateChange"; }
      }

      public override byte Func_InterfaceId
      {
         get{ return (byte)1; }
      }

      public override Brimeto.Types.TU16 DefaultTimeOut
      {
         // This timeout is 30, ten times the 3 used by the sync-time and firmware messages and
         // fifteen times the 2 used by the capability messages. The request and its response must
         // keep the same value.
         get { return (ushort)30; }
      }

      #endregion Properties

      /// <summary>
      /// Write the message to a stream
      /// </summary>
      /// <param name="writer"> The stream to write to </param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
     
         try
         {         
           _flags.ToBinaryStream(writer);
            // The layout is the TU32 flags first, then the power-state enum. ParseBinaryStream
            // reads these fields in exactly this order, so swapping or adding a field here without
            // matching it there shifts every byte that follows.
            Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<DevicePowerState>(_targetStateId, writer);
         }
         catch (System.Exception)
         {
            throw;
         }
      }

      /// <summary>
      /// Parse the message from a stream
      /// </summary>
      /// <param name="reader"> The stream to parse from</param>
      /// <param name="count"> Counting the number of read bytes </param>
      public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
      {
         try
         {         
            // The flags come first on the wire. If this read throws, _targetStateId keeps its
            // previous value, and the catch below marks the message as Failed.
            Brimeto.Types.Globals.UnPack(reader, out _flags);
            // The enum is read after the flags, mirroring the write order above. Any value the
            // serializer returns is cast to DevicePowerState without a range check, so an unknown
            // state id arrives as an undefined enum value rather than as an error.
            _targetStateId = (DevicePowerState)Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<DevicePowerState>(reader);
            Parsed = ParsedStatus.Complete;
         }
         catch (System.Exception)
         {
            Parsed = ParsedStatus.Failed;
            throw;
         }
      }
   }

   [Response]
   internal class PrepareStateChange_Response : Brimeto.Types.Devices.DeviceResponse<PrepareStateChange_Response>
   {
      /// <summary>
      /// This id equals the request's Id of 117. Responses are paired with requests by sharing the
      /// same function id.
      /// </summary>
      public const byte Id = 117;
            
      #region Constructor(s)
      public PrepareStateChange_Response()
      {
      }

      #endregion Constructor(s)

      #region Properties
      [DefaultValue(false)]
      public override bool IsInternal
      {
         get { return false; }
      }

      public override byte Func_Id
      {
         get { return (byte)117; }
      }

      public override string Func_Name
      {
         get{ return "PrepareStateChange"; }
      }

      public override byte Func_InterfaceId
      {
         get{ return (byte)1; }
      }

      public override Brimeto.Types.TU16 DefaultTimeOut
      {
         // This value matches PrepareStateChange_Request's timeout of 30. The pair share function
         // id 117 and interface 1.
         get { return (ushort)30; }
      }

      #endregion Properties

      /// <summary>
      /// Write the message to a stream
      /// </summary>
      /// <param name="writer"> The stream to write to </param>
      public override void ToBinaryStream(System.IO.BinaryWriter writer)
      {
      }

      /// <summary>
      /// Parse the message from a stream
      /// </summary>
      /// <param name="reader"> The stream to parse from</param>
      /// <param name="count"> Counting the number of read bytes </param>
      public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
      {
         try
         {         
            // An acknowledgement with no payload, so nothing is read and count is ignored.
            // Receiving a frame with this id is the whole answer.
            Parsed = ParsedStatus.Complete;
         }
         catch (System.Exception)
         {
            Parsed = ParsedStatus.Failed;
            throw;
         }
      }
   }
}
