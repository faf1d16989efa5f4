using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.XnpInternal;
using Brimeto.Types.Devices;

namespace Brimeto.Core.SupervisorDiagnostic
{
    #region GetDeviceHandlerStates_Request

     /// <summary>
     /// Request with method id 10 on interface 254; its response below carries the same id, which
     /// is what pairs a reply with this request.
     /// </summary>
     [Request]
	 internal class GetDeviceHandlerStates_Request : DeviceRequest<GetDeviceHandlerStates_Request>
     {
		#region Empty CTOR Definition
        /// <summary>
        /// Both fields start as fresh default values so ToBinaryStream can run on an instance built
        /// with the empty constructor without meeting a null field.
        /// </summary>
        public GetDeviceHandlerStates_Request() 
            
        { 
            _DeviceType = new TU8();
            _DeviceSerial = new TU32();
        }
		#endregion

		#region Full CTOR Definition
        /// <summary>
        /// Chains to the empty constructor first, so the defaults are set and then replaced by the
        /// given values; a null argument would overwrite the default with null.
        /// </summary>
        public GetDeviceHandlerStates_Request(TU8 deviceType, TU32 deviceSerial) 
            : this() 
        {
			 _DeviceType = deviceType;
			 _DeviceSerial = deviceSerial;
        }
		#endregion 

  		#region Attributes
		/// <summary>Field type definition of: DeviceTypeEnum DeviceType.</summary>
        private TU8 _DeviceType; 
        /// <summary>Field type definition of: TU32 DeviceSerial.</summary>
        private TU32 _DeviceSerial; 
		#endregion

		#region Public Get/Set Properties
        /// <summary>Device to get internal handlers states from.</summary>
        public TU8  DeviceType { get { return _DeviceType; } set { _DeviceType = value; } }
        /// <summary>Device Serial to get internal handlers states from.</summary>
        public TU32  DeviceSerial { get { return _DeviceSerial; } set { _DeviceSerial = value; } }
		#endregion

		#region Interface

		/// <summary>Method Id definition of: GetDeviceHandlerStates_Request</summary>
		public const byte Id = 10;
        /// <summary>Default setting for the code generation tag: Internal</summary>
		[DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        /// <summary>The method id for this request is defined as: 10.</summary>
        public override byte Func_Id { get { return Id; } }
        /// <summary>The method name for this request is defined as: GetDeviceHandlerStates.</summary>
        public override string Func_Name { get { return "GetDeviceHandlerStates"; } }
        /// <summary>The interface id in which this request has as part of its definition: 254.</summary>
        public override byte Func_InterfaceId { get { return 254; } }
        /// <summary>The suggested timeout for this request (if defined) is: 0x0002.</summary>
        public override TU16 DefaultTimeOut { get { return 0x0002; } }
		#endregion

        #region Serialization
         
        #region ParseBinaryStream
        /// <summary>Parse the issued command from its stream into properties</summary>
        /// <param name="reader">Reader object which includes the source stream for the parse process</param>
        /// <param name="count">Number of bytes to read for the parse process</param>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {		    
	 	        // Fields are unpacked in the same order ToBinaryStream writes them, DeviceType
	 	        // then DeviceSerial; the two must stay in step or every later field is read from
	 	        // the wrong bytes.
	 	        Brimeto.Types.Globals.UnPack(reader, out _DeviceType);
	 	        Brimeto.Types.Globals.UnPack(reader, out _DeviceSerial);
	 	        // Parsed is only marked Complete after both fields have been read, so a stream
	 	        // that ends early leaves the message flagged Failed instead of half-filled but
	 	        // Complete.
	 	        Parsed = ParsedStatus.Complete;
	 	    }
            catch
            {
                // The status is recorded before rethrowing so a caller that inspects Parsed after
                // catching the exception sees Failed; the original exception and stack trace are
                // kept by the bare throw.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

        #region ToBinaryStream
        /// <summary>Method used for serialization of issued command into its binary stream</summary> 
        /// <param name="writer">Serialization component which contains binary stream for Message</param> 
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                // Writes DeviceType then DeviceSerial, the order ParseBinaryStream reads them
                // back.
                _DeviceType.ToBinaryStream(writer);
                _DeviceSerial.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                // Re-throw the exception
                throw;
            }
        }
        #endregion

        #endregion
     }
    #endregion

    #region GetDeviceHandlerStates_Response

	/// <summary>
	/// Response to method id 10 on interface 254; the shared id with the request is what pairs the
	/// two.
	/// </summary>
	[Response]
    internal class GetDeviceHandlerStates_Response : DeviceResponse<GetDeviceHandlerStates_Response>
    {
		#region Empty CTOR Definition
        public GetDeviceHandlerStates_Response() 
            
        { 
            // Starts as an empty list so serializing a response that was never filled writes an
            // empty array rather than failing on null.
            _DeviceHandlerStates = new TArray<DeviceHandlerInfo>();
        }
		#endregion

		#region Full CTOR Definition
        public GetDeviceHandlerStates_Response(TArray<DeviceHandlerInfo> deviceHandlerStates) 
            : this() 
        {
			 _DeviceHandlerStates = deviceHandlerStates;
        }
		#endregion 

  		#region Attributes
		/// <summary>Field type definition of: DeviceHandlerInfo[] DeviceHandlerStates.</summary>
        private TArray<DeviceHandlerInfo> _DeviceHandlerStates; 
		#endregion

		#region Public Get/Set Properties
        /// <summary>Device Handler's state list.</summary>
        public DeviceHandlerInfo[] DeviceHandlerStates { get { return _DeviceHandlerStates; } set { _DeviceHandlerStates = value; } }
		#endregion

		#region Interface

		/// <summary>Method Id definition of: GetDeviceHandlerStates_Response</summary>
		public const byte Id = 10;
        /// <summary>Default setting for the code generation tag: Internal</summary>
		[DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        /// <summary>The method id for this response is defined as: 10.</summary>
        public override byte Func_Id { get { return Id; } }
        /// <summary>The method name for this response is defined as: GetDeviceHandlerStates.</summary>
        public override string Func_Name { get { return "GetDeviceHandlerStates"; } }
        /// <summary>The interface id in which this response has as part of its definition: 254.</summary>
        public override byte Func_InterfaceId { get { return 254; } }
        /// <summary>The suggested timeout for this response (if defined) is: 0x0002.</summary>
        public override TU16 DefaultTimeOut { get { return 0x0002; } }
		#endregion

        #region Serialization
         
        #region ParseBinaryStream
        /// <summary>Parse the issued command from its stream into properties</summary>
        /// <param name="reader">Reader object which includes the source stream for the parse process</param>
        /// <param name="count">Number of bytes to read for the parse process</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The whole payload is one array; how its length is encoded is left to the TArray
                // unpacking.
                Globals.UnPack(reader, out _DeviceHandlerStates);
                // Complete is set only after the array has been fully unpacked.
                Parsed = ParsedStatus.Complete;
            }
            catch
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

        #region ToBinaryStream
        /// <summary>Method used for serialization of issued command into its binary stream</summary> 
        /// <param name="writer">Serialization component which contains binary stream for Message</param> 
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                // Writes the array in the format Globals.UnPack reads back in ParseBinaryStream.
                _DeviceHandlerStates.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                // Re-throw the exception
                throw;
            }
        }
        #endregion

        #endregion
     }
    #endregion
    #region GetInternalCapabilitiesV2_Request

     /// <summary>
     /// Request with method id 11 on interface 254 that carries no fields, so its payload is empty.
     /// </summary>
     [Request]
	 internal class GetInternalCapabilitiesV2_Request : DeviceRequest<GetInternalCapabilitiesV2_Request>
     {
		#region Empty CTOR Definition
        public GetInternalCapabilitiesV2_Request() 
             { }
		#endregion


  		#region Attributes
		#endregion

		#region Interface

		/// <summary>Method Id definition of: GetInternalCapabilitiesV2_Request</summary>
		public const byte Id = 11;
        /// <summary>Default setting for the code generation tag: Internal</summary>
		[DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        /// <summary>The method id for this request is defined as: 11.</summary>
        public override byte Func_Id { get { return Id; } }
        /// <summary>The method name for this request is defined as: GetInternalCapabilitiesV2.</summary>
        public override string Func_Name { get { return "GetInternalCapabilitiesV2"; } }
        /// <summary>The interface id in which this request has as part of its definition: 254.</summary>
        public override byte Func_InterfaceId { get { return 254; } }
        /// <summary>The suggested timeout for this request (if defined) is: 0x0002.</summary>
        public override TU16 DefaultTimeOut { get { return 0x0002; } }
		#endregion

        #region Serialization
         
        #region ParseBinaryStream
        /// <summary>Parse the issued command from its stream into properties</summary>
        /// <param name="reader">Reader object which includes the source stream for the parse process</param>
        /// <param name="count">Number of bytes to read for the parse process</param>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {		    
	 	        // There is nothing to read, so parsing always reports Complete and consumes no
	 	        // bytes.
	 	        Parsed = ParsedStatus.Complete;
	 	    }
            catch
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

        #region ToBinaryStream
        /// <summary>Method used for serialization of issued command into its binary stream</summary> 
        /// <param name="writer">Serialization component which contains binary stream for Message</param> 
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
        }
        #endregion

        #endregion
     }
    #endregion

    #region GetInternalCapabilitiesV2_Response

	/// <summary>
	/// Response to method id 11; its only payload is the capability list.
	/// </summary>
	[Response]
    internal class GetInternalCapabilitiesV2_Response : DeviceResponse<GetInternalCapabilitiesV2_Response>
    {
		#region Empty CTOR Definition
        public GetInternalCapabilitiesV2_Response() 
            
        { 
            // Starts as an empty list so a response that was never filled still serializes.
            _InternalCaps = new TArray<CapabilityV2>();
        }
		#endregion

		#region Full CTOR Definition
        public GetInternalCapabilitiesV2_Response(TArray<CapabilityV2> internalCaps) 
            : this() 
        {
			 _InternalCaps = internalCaps;
        }
		#endregion 

  		#region Attributes
		/// <summary>Field type definition of: CapabilityV2[] InternalCaps.</summary>
        private TArray<CapabilityV2> _InternalCaps; 
		#endregion

		#region Public Get/Set Properties
        /// <summary>List of supported internal capabilities.</summary>
        public CapabilityV2[] InternalCaps { get { return _InternalCaps; } set { _InternalCaps = value; } }
		#endregion

		#region Interface

		/// <summary>Method Id definition of: GetInternalCapabilitiesV2_Response</summary>
		public const byte Id = 11;
        /// <summary>Default setting for the code generation tag: Internal</summary>
		[DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        /// <summary>The method id for this response is defined as: 11.</summary>
        public override byte Func_Id { get { return Id; } }
        /// <summary>The method name for this response is defined as: GetInternalCapabilitiesV2.</summary>
        public override string Func_Name { get { return "GetInternalCapabilitiesV2"; } }
        /// <summary>The interface id in which this response has as part of its definition: 254.</summary>
        public override byte Func_InterfaceId { get { return 254; } }
        /// <summary>The suggested timeout for this response (if defined) is: 0x0002.</summary>
        public override TU16 DefaultTimeOut { get { return 0x0002; } }
		#endregion

        #region Serialization
         
        #region ParseBinaryStream
        /// <summary>Parse the issued command from its stream into properties</summary>
        /// <param name="reader">Reader object which includes the source stream for the parse process</param>
        /// <param name="count">Number of bytes to read for the parse process</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Complete is set only after the capability array has been unpacked; a short
                // stream leaves Parsed as Failed.
                Globals.UnPack(reader, out _InternalCaps);
                Parsed = ParsedStatus.Complete;
            }
            catch
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

        #region ToBinaryStream
        /// <summary>Method used for serialization of issued command into its binary stream</summary> 
        /// <param name="writer">Serialization component which contains binary stream for Message</param> 
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                // Writes the capability array in the format read back by ParseBinaryStream.
                _InternalCaps.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                // Re-throw the exception
                throw;
            }
        }
        #endregion

        #endregion
     }
    #endregion
    #region VerifyDeviceStates_Request

     /// <summary>
     /// Request with method id 12 on interface 254; its suggested timeout is 0x0022, that is 34,
     /// seventeen times the 0x0002 used by the other messages here.
     /// </summary>
     [Request]
	 internal class VerifyDeviceStates_Request : DeviceRequest<VerifyDeviceStates_Request>
     {
		#region Empty CTOR Definition
        /// <summary>
        /// Both power states start as None, so an instance built with the empty constructor
        /// serializes a defined state value for each.
        /// </summary>
        public VerifyDeviceStates_Request() 
            
        { 
            _DeviceType = new TU8();
            _DeviceSerial = new TU32();
            _FromState = DevicePowerState.None;
            _ToSTate = DevicePowerState.None;
        }
		#endregion

		#region Full CTOR Definition
        /// <summary>
        /// Chains to the empty constructor so the defaults are set first and then replaced by the
        /// given values.
        /// </summary>
        public VerifyDeviceStates_Request(TU8 deviceType, TU32 deviceSerial, DevicePowerState fromState, DevicePowerState toSTate) 
            : this() 
        {
			 _DeviceType = deviceType;
			 _DeviceSerial = deviceSerial;
			 _FromState = fromState;
			 _ToSTate = toSTate;
        }
		#endregion 

  		#region Attributes
		/// <summary>Field type definition of: DeviceTypeEnum DeviceType.</summary>
        private TU8 _DeviceType; 
        /// <summary>Field type definition of: TU32 DeviceSerial.</summary>
        private TU32 _DeviceSerial; 
        /// <summary>Field type definition of: DevicePowerState FromState.</summary>
        private DevicePowerState _FromState; 
        /// <summary>Field type definition of: DevicePowerState ToSTate.</summary>
        private DevicePowerState _ToSTate; 
		#endregion

		#region Public Get/Set Properties
        /// <summary>Device Type to verify its state(s).</summary>
        public TU8  DeviceType { get { return _DeviceType; } set { _DeviceType = value; } }
        /// <summary>Device serial to verify its state(s).</summary>
        public TU32  DeviceSerial { get { return _DeviceSerial; } set { _DeviceSerial = value; } }
        /// <summary>Device's initial state.</summary>
        public DevicePowerState  FromState { get { return _FromState; } set { _FromState = value; } }
        /// <summary>Device's new state.</summary>
        public DevicePowerState  ToSTate { get { return _ToSTate; } set { _ToSTate = value; } }
		#endregion

		#region Interface

		/// <summary>Method Id definition of: VerifyDeviceStates_Request</summary>
		public const byte Id = 12;
        /// <summary>Default setting for the code generation tag: Internal</summary>
		[DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        /// <summary>The method id for this request is defined as: 12.</summary>
        public override byte Func_Id { get { return Id; } }
        /// <summary>The method name for this request is defined as: VerifyDeviceStates.</summary>
        public override string Func_Name { get { return "VerifyDeviceStates"; } }
        /// <summary>The interface id in which this request has as part of its definition: 254.</summary>
        public override byte Func_InterfaceId { get { return 254; } }
        /// <summary>The suggested timeout for this request (if defined) is: 0x0022.</summary>
        public override TU16 DefaultTimeOut { get { return 0x0022; } }
		#endregion

        #region Serialization
         
        #region ParseBinaryStream
        /// <summary>Parse the issued command from its stream into properties</summary>
        /// <param name="reader">Reader object which includes the source stream for the parse process</param>
        /// <param name="count">Number of bytes to read for the parse process</param>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {		    
	 	        Brimeto.Types.Globals.UnPack(reader, out _DeviceType);
	 	        Brimeto.Types.Globals.UnPack(reader, out _DeviceSerial);
	 	        // The two power states follow the type and serial on the wire, FromState before
	 	        // ToSTate, and must be read in exactly the order ToBinaryStream writes them;
	 	        // swapping the two lines would silently exchange the source and target states
	 	        // rather than fail.
	 	        _FromState = (DevicePowerState)CalrivoSerializeRoot.ReadEnum<DevicePowerState>(reader);
	 	        _ToSTate = (DevicePowerState)CalrivoSerializeRoot.ReadEnum<DevicePowerState>(reader);
	 	        Parsed = ParsedStatus.Complete;
	 	    }
            catch
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

        #region ToBinaryStream
        /// <summary>Method used for serialization of issued command into its binary stream</summary> 
        /// <param name="writer">Serialization component which contains binary stream for Message</param> 
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                _DeviceType.ToBinaryStream(writer);
                _DeviceSerial.ToBinaryStream(writer);
                // This write order (type, serial, FromState, ToSTate) is the layout
                // ParseBinaryStream expects, so any change here has to be mirrored there and on
                // the device side.
                CalrivoSerializeRoot.WriteEnum<DevicePowerState>(_FromState, writer);
                CalrivoSerializeRoot.WriteEnum<DevicePowerState>(_ToSTate, writer);
	 	    }
            catch
            {
                // Re-throw the exception
                throw;
            }
        }
        #endregion

        #endregion
     }
    #endregion

    #region VerifyDeviceStates_Response

	/// <summary>
	/// Response to method id 12, sharing the longer 0x0022 timeout of its request.
	/// </summary>
	[Response]
    internal class VerifyDeviceStates_Response : DeviceResponse<VerifyDeviceStates_Response>
    {
		#region Empty CTOR Definition
        public VerifyDeviceStates_Response() 
            
        { 
            // Starts as an empty list so a response that was never filled still serializes.
            _StateTransitionsResults = new TArray<StateTransitionResult>();
        }
		#endregion

		#region Full CTOR Definition
        public VerifyDeviceStates_Response(TArray<StateTransitionResult> stateTransitionsResults) 
            : this() 
        {
			 _StateTransitionsResults = stateTransitionsResults;
        }
		#endregion 

  		#region Attributes
		/// <summary>Field type definition of: StateTransitionResult[] StateTransitionsResults.</summary>
        private TArray<StateTransitionResult> _StateTransitionsResults; 
		#endregion

		#region Public Get/Set Properties
        /// <summary>List of device's state transition results for its current state.</summary>
        public StateTransitionResult[] StateTransitionsResults { get { return _StateTransitionsResults; } set { _StateTransitionsResults = value; } }
		#endregion

		#region Interface

		/// <summary>Method Id definition of: VerifyDeviceStates_Response</summary>
		public const byte Id = 12;
        /// <summary>Default setting for the code generation tag: Internal</summary>
		[DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        /// <summary>The method id for this response is defined as: 12.</summary>
        public override byte Func_Id { get { return Id; } }
        /// <summary>The method name for this response is defined as: VerifyDeviceStates.</summary>
        public override string Func_Name { get { return "VerifyDeviceStates"; } }
        /// <summary>The interface id in which this response has as part of its definition: 254.</summary>
        public override byte Func_InterfaceId { get { return 254; } }
        /// <summary>The suggested timeout for this response (if defined) is: 0x0022.</summary>
        public override TU16 DefaultTimeOut { get { return 0x0022; } }
		#endregion

        #region Serialization
         
        #region ParseBinaryStream
        /// <summary>Parse the issued command from its stream into properties</summary>
        /// <param name="reader">Reader object which includes the source stream for the parse process</param>
        /// <param name="count">Number of bytes to read for the parse process</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Complete is set only after the result array has been unpacked.
                Globals.UnPack(reader, out _StateTransitionsResults);
                Parsed = ParsedStatus.Complete;
            }
            catch
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

        #region ToBinaryStream
        /// <summary>Method used for serialization of issued command into its binary stream</summary> 
        /// <param name="writer">Serialization component which contains binary stream for Message</param> 
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                // Writes the result array in the format ParseBinaryStream reads.
                _StateTransitionsResults.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                // Re-throw the exception
                throw;
            }
        }
        #endregion

        #endregion
     }
    #endregion
    #region SetDeviceTestMode_Request

     /// <summary>
     /// Request with method id 13 on interface 254 that sets the test mode of one device.
     /// </summary>
     [Request]
	 internal class SetDeviceTestMode_Request : DeviceRequest<SetDeviceTestMode_Request>
     {
		#region Empty CTOR Definition
        /// <summary>
        /// All three fields start as fresh default values so the message is never left with a null
        /// field after construction.
        /// </summary>
        public SetDeviceTestMode_Request() 
            
        { 
            _TestMode = new TU32();
            _DeviceType = new TU8();
            _DeviceSerial = new TU32();
        }
		#endregion

		#region Full CTOR Definition
        /// <summary>
        /// Chains to the empty constructor; note the argument order is test mode, then device type,
        /// then serial.
        /// </summary>
        public SetDeviceTestMode_Request(TU32 testMode, TU8 deviceType, TU32 deviceSerial) 
            : this() 
        {
			 _TestMode = testMode;
			 _DeviceType = deviceType;
			 _DeviceSerial = deviceSerial;
        }
		#endregion 

  		#region Attributes
		/// <summary>Field type definition of: TU32 TestMode.</summary>
        private TU32 _TestMode; 
        /// <summary>Field type definition of: DeviceTypeEnum DeviceType.</summary>
        private TU8 _DeviceType; 
        /// <summary>Field type definition of: TU32 DeviceSerial.</summary>
        private TU32 _DeviceSerial; 
		#endregion

		#region Public Get/Set Properties
        /// <summary>Specific MaskedTestModeEnum value or value masked from combination of multiple MaskedTestModeEnum items.</summary>
        public TU32  TestMode { get { return _TestMode; } set { _TestMode = value; } }
        /// <summary>Device of which test mode should be modified.</summary>
        public TU8  DeviceType { get { return _DeviceType; } set { _DeviceType = value; } }
        /// <summary>Device serial of which test mode should be modified.</summary>
        public TU32  DeviceSerial { get { return _DeviceSerial; } set { _DeviceSerial = value; } }
		#endregion

		#region Interface

		/// <summary>Method Id definition of: SetDeviceTestMode_Request</summary>
		public const byte Id = 13;
        /// <summary>Default setting for the code generation tag: Internal</summary>
		[DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        /// <summary>The method id for this request is defined as: 13.</summary>
        public override byte Func_Id { get { return Id; } }
        /// <summary>The method name for this request is defined as: SetDeviceTestMode.</summary>
        public override string Func_Name { get { return "SetDeviceTestMode"; } }
        /// <summary>The interface id in which this request has as part of its definition: 254.</summary>
        public override byte Func_InterfaceId { get { return 254; } }
        /// <summary>The suggested timeout for this request (if defined) is: 0x0002.</summary>
        public override TU16 DefaultTimeOut { get { return 0x0002; } }
		#endregion

        #region Serialization
         
        #region ParseBinaryStream
        /// <summary>Parse the issued command from its stream into properties</summary>
        /// <param name="reader">Reader object which includes the source stream for the parse process</param>
        /// <param name="count">Number of bytes to read for the parse process</param>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {		    
	 	        // TestMode comes first on the wire, ahead of DeviceType and DeviceSerial, unlike
	 	        // the other requests in this interface where the device type leads; the order must
	 	        // match what the sender writes.
	 	        Brimeto.Types.Globals.UnPack(reader, out _TestMode);
	 	        Brimeto.Types.Globals.UnPack(reader, out _DeviceType);
	 	        Brimeto.Types.Globals.UnPack(reader, out _DeviceSerial);
	 	        Parsed = ParsedStatus.Complete;
	 	    }
            catch
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

        #region ToBinaryStream
        /// <summary>Method used for serialization of issued command into its binary stream</summary> 
        /// <param name="writer">Serialization component which contains binary stream for Message</param> 
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                // Writes TestMode, DeviceType then DeviceSerial, the order ParseBinaryStream
                // reads them back.
                _TestMode.ToBinaryStream(writer);
                _DeviceType.ToBinaryStream(writer);
                _DeviceSerial.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                // Re-throw the exception
                throw;
            }
        }
        #endregion

        #endregion
     }
    #endregion

    #region SetDeviceTestMode_Response

	/// <summary>
	/// Response to method id 13 that carries no fields, so its payload is empty in both directions.
	/// </summary>
	[Response]
    internal class SetDeviceTestMode_Response : DeviceResponse<SetDeviceTestMode_Response>
    {
		#region Empty CTOR Definition
        public SetDeviceTestMode_Response() 
             { }
		#endregion


  		#region Attributes
		#endregion

		#region Interface

		/// <summary>Method Id definition of: SetDeviceTestMode_Response</summary>
		public const byte Id = 13;
        /// <summary>Default setting for the code generation tag: Internal</summary>
		[DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        /// <summary>The method id for this request is defined as: 13.</summary>
        public override byte Func_Id { get { return Id; } }
        /// <summary>The method name for this request is defined as: SetDeviceTestMode.</summary>
        public override string Func_Name { get { return "SetDeviceTestMode"; } }
        /// <summary>The interface id in which this request has as part of its definition: 254.</summary>
        public override byte Func_InterfaceId { get { return 254; } }
        /// <summary>The suggested timeout for this request (if defined) is: 0x0002.</summary>
        public override TU16 DefaultTimeOut { get { return 0x0002; } }
		#endregion

        #region Serialization

        #region ToBinaryStream
        /// <summary>Method used for serialization of issued command into its binary stream</summary> 
        /// <param name="writer">Serialization component which contains binary stream for Message</param> 
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
        }
        #endregion

        #region ParseBinaryStream
        /// <summary>Parse the issued command from its stream into properties</summary>
        /// <param name="reader">Reader object which includes the source stream for the parse process</param>
        /// <param name="count">Number of bytes to read for the parse process</param>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {		    
	 	        // There is nothing to read, so parsing always reports Complete and consumes no
	 	        // bytes.
	 	        Parsed = ParsedStatus.Complete;
	 	    }
            catch
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

        #endregion
     }
    #endregion
    #region GetDeviceTestMode_Request

     /// <summary>
     /// Request with method id 14 on interface 254 that asks for a device's test mode.
     /// </summary>
     [Request]
	 internal class GetDeviceTestMode_Request : DeviceRequest<GetDeviceTestMode_Request>
     {
		#region Empty CTOR Definition
        public GetDeviceTestMode_Request() 
            
        { 
            // Both fields start as fresh default values so ToBinaryStream can run on an instance
            // built with the empty constructor.
            _DeviceType = new TU8();
            _DeviceSerial = new TU32();
        }
		#endregion

		#region Full CTOR Definition
        /// <summary>
        /// Chains to the empty constructor so the defaults are set first and then replaced.
        /// </summary>
        public GetDeviceTestMode_Request(TU8 deviceType, TU32 deviceSerial) 
            : this() 
        {
			 _DeviceType = deviceType;
			 _DeviceSerial = deviceSerial;
        }
		#endregion 

  		#region Attributes
		/// <summary>Field type definition of: DeviceTypeEnum DeviceType.</summary>
        private TU8 _DeviceType; 
        /// <summary>Field type definition of: TU32 DeviceSerial.</summary>
        private TU32 _DeviceSerial; 
		#endregion

		#region Public Get/Set Properties
        /// <summary>Device to get the test mode from.</summary>
        public TU8  DeviceType { get { return _DeviceType; } set { _DeviceType = value; } }
        /// <summary>Device serial to get the test mode from.</summary>
        public TU32  DeviceSerial { get { return _DeviceSerial; } set { _DeviceSerial = value; } }
		#endregion

		#region Interface

		/// <summary>Method Id definition of: GetDeviceTestMode_Request</summary>
		public const byte Id = 14;
        /// <summary>Default setting for the code generation tag: Internal</summary>
		[DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        /// <summary>The method id for this request is defined as: 14.</summary>
        public override byte Func_Id { get { return Id; } }
        /// <summary>The method name for this request is defined as: GetDeviceTestMode.</summary>
        public override string Func_Name { get { return "GetDeviceTestMode"; } }
        /// <summary>The interface id in which this request has as part of its definition: 254.</summary>
        public override byte Func_InterfaceId { get { return 254; } }
        /// <summary>The suggested timeout for this request (if defined) is: 0x0002.</summary>
        public override TU16 DefaultTimeOut { get { return 0x0002; } }
		#endregion

        #region Serialization
         
        #region ParseBinaryStream
        /// <summary>Parse the issued command from its stream into properties</summary>
        /// <param name="reader">Reader object which includes the source stream for the parse process</param>
        /// <param name="count">Number of bytes to read for the parse process</param>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {		    
	 	        // Read order DeviceType then DeviceSerial must match the write order in
	 	        // ToBinaryStream.
	 	        Brimeto.Types.Globals.UnPack(reader, out _DeviceType);
	 	        Brimeto.Types.Globals.UnPack(reader, out _DeviceSerial);
	 	        Parsed = ParsedStatus.Complete;
	 	    }
            catch
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

        #region ToBinaryStream
        /// <summary>Method used for serialization of issued command into its binary stream</summary> 
        /// <param name="writer">Serialization component which contains binary stream for Message</param> 
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                // Writes DeviceType then DeviceSerial, the order ParseBinaryStream reads them
                // back.
                _DeviceType.ToBinaryStream(writer);
                _DeviceSerial.ToBinaryStream(writer);
	 	    }
            catch
            {
                // Re-throw the exception
                throw;
            }
        }
        #endregion

        #endregion
     }
    #endregion

    #region GetDeviceTestMode_Response

	/// <summary>
	/// Response to method id 14; the payload is a list of test mode entries.
	/// </summary>
	[Response]
    internal class GetDeviceTestMode_Response : DeviceResponse<GetDeviceTestMode_Response>
    {
		#region Empty CTOR Definition
        public GetDeviceTestMode_Response() 
            
        { 
            // Starts as an empty list so a response that was never filled still serializes.
            _TestModeInfoList = new TArray<TestModeInfo>();
        }
		#endregion

		#region Full CTOR Definition
        public GetDeviceTestMode_Response(TArray<TestModeInfo> testModeInfoList) 
            : this() 
        {
			 _TestModeInfoList = testModeInfoList;
        }
		#endregion 

  		#region Attributes
		/// <summary>Field type definition of: TestModeInfo[] TestModeInfoList.</summary>
        private TArray<TestModeInfo> _TestModeInfoList; 
		#endregion

		#region Public Get/Set Properties
        /// <summary>List of masked test mode information.</summary>
        public TestModeInfo[] TestModeInfoList { get { return _TestModeInfoList; } set { _TestModeInfoList = value; } }
		#endregion

		#region Interface

		/// <summary>Method Id definition of: GetDeviceTestMode_Response</summary>
		public const byte Id = 14;
        /// <summary>Default setting for the code generation tag: Internal</summary>
		[DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        /// <summary>The method id for this response is defined as: 14.</summary>
        public override byte Func_Id { get { return Id; } }
        /// <summary>The method name for this response is defined as: GetDeviceTestMode.</summary>
        public override string Func_Name { get { return "GetDeviceTestMode"; } }
        /// <summary>The interface id in which this response has as part of its definition: 254.</summary>
        public override byte Func_InterfaceId { get { return 254; } }
        /// <summary>The suggested timeout for this response (if defined) is: 0x0002.</summary>
        public override TU16 DefaultTimeOut { get { return 0x0002; } }
		#endregion

        #region Serialization
         
        #region ParseBinaryStream
        /// <summary>Parse the issued command from its stream into properties</summary>
        /// <param name="reader">Reader object which includes the source stream for the parse process</param>
        /// <param name="count">Number of bytes to read for the parse process</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Complete is set only after the test mode array has been unpacked; any failure
                // marks the message Failed and rethrows.
                Globals.UnPack(reader, out _TestModeInfoList);
                Parsed = ParsedStatus.Complete;
            }
            catch
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

        #region ToBinaryStream
        /// <summary>Method used for serialization of issued command into its binary stream</summary> 
        /// <param name="writer">Serialization component which contains binary stream for Message</param> 
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                // Writes the test mode array in the format ParseBinaryStream reads.
                _TestModeInfoList.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                // Re-throw the exception
                throw;
            }
        }
        #endregion

        #endregion
     }
    #endregion
}
