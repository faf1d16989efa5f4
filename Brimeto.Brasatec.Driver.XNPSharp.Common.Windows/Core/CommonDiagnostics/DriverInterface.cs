/*
 * Declares the messages for device function interface 32: request and response pairs for function
 * ids 1 to 4, plus two data records, AdConverter and AdChannelData, that GetAdValues_Response
 * carries as an array of arrays. Each request is paired with a response that shares its Func_Id
 * and Func_Name. ToBinaryStream writes a message's fields, and ParseBinaryStream reads them back
 * through Globals.UnPack. Each ParseBinaryStream sets Parsed to Complete on success, or to Failed
 * before rethrowing. Writer and reader visit fields in the same order, and that shared order is
 * the wire layout.
 */
namespace Brimeto.Core.CommonDiagnostics
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;
     #region [DataType:AdChannelData]
        /// <summary>
        /// Value record for one converter channel, reported through Type_Id as 4354. AdConverter
        /// holds a TArray of these. Besides the eight fields and their properties, it defines value
        /// equality over all eight fields.
        /// </summary>
        [Data]
        internal class AdChannelData : DeviceValueType
        {
            private TU16 _hwCapability;
            private TU16 _channel;
            private TStringA _name;
            private TStringA _unitLabel;
            private TBool _alertedHigh;
            private TBool _alertedLow;
            private TU16 _rawValue;
            private TD64 _value;

            /// <summary>
            /// Returned by the Type_Id override below; AdConverter uses 4355.
            /// </summary>
            public const ushort TypeId = 4354;

            /// <summary>
            /// Gives every field a fresh default wrapper, so a record built this way starts with no
            /// null fields for Equals to compare.
            /// </summary>
            public AdChannelData() 
            { 
               _hwCapability = new TU16();
               _channel = new TU16();
               _name = new TStringA();
               _unitLabel = new TStringA();
               _alertedHigh = new TBool();
               _alertedLow = new TBool();
               _rawValue = new TU16();
               _value = new TD64();
            }

            /// <summary>
            /// Assigns each argument to its field as given, with no validation or defaulting.
            /// </summary>
            public AdChannelData(
                TU16 hwCapability,
                TU16 channel,
                TStringA name,
                TStringA unitLabel,
                TBool alertedHigh,
                TBool alertedLow,
                TU16 rawValue,
                TD64 value) 
            { 
                _hwCapability = hwCapability;
                _channel = channel;
                _name = name;
                _unitLabel = unitLabel;
                _alertedHigh = alertedHigh;
                _alertedLow = alertedLow;
                _rawValue = rawValue;
                _value = value;
	        }
            /// Hardware Converter Channel
            public TU16 HwCapability { get { return _hwCapability; } set { _hwCapability = value;} }
            /// Converter channel index
            public TU16 Channel { get { return _channel; } set { _channel = value;} }
            /// Converter channel name
            public TStringA Name { get { return _name; } set { _name = value;} }
            /// Unit label
            public TStringA UnitLabel { get { return _unitLabel; } set { _unitLabel = value;} }
            /// Alert high raised
            public TBool AlertedHigh { get { return _alertedHigh; } set { _alertedHigh = value;} }
            /// Alert low raised
            public TBool AlertedLow { get { return _alertedLow; } set { _alertedLow = value;} }
            /// Converter raw value
            public TU16 RawValue { get { return _rawValue; } set { _rawValue = value;} }
            /// Converter value	
            public TD64 Value { get { return _value; } set { _value = value;} }

            /// <summary>
            /// Returns the TypeId constant.
            /// </summary>
            public override ushort Type_Id { get { return TypeId; } }

        /// <summary>
        /// Every instance hashes to 0. Two instances that Equals treats as equal therefore always
        /// share a hash, even after the setters change their fields.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Null gives false. An object whose runtime type is not exactly AdChannelData, including a
        /// subclass, goes to the base Equals. Otherwise the eight fields are compared pairwise, and
        /// the first mismatch returns false.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            // This is an exact type test, so a subclass instance never reaches the field
            // comparison below.
            if (obj.GetType() != typeof(AdChannelData))
            {
                return base.Equals(obj);
            }
            else
            {
                // The cast cannot fail here, because the runtime type was just checked to be
                // exactly AdChannelData.
                AdChannelData impl = (AdChannelData)obj;
                // Fields are compared in declaration order. For example, two readings of channel 3
                // that differ only in RawValue pass the first six checks and return false at the
                // RawValue check.
                if (!_hwCapability.Equals(impl._hwCapability))
                {
                    return false;
                }

                if (!_channel.Equals(impl._channel))
                {
                    return false;
                }

                if (!_name.Equals(impl._name))
                {
                    return false;
                }

                if (!_unitLabel.Equals(impl._unitLabel))
                {
                    return false;
                }

                if (!_alertedHigh.Equals(impl._alertedHigh))
                {
                    return false;
                }

                if (!_alertedLow.Equals(impl._alertedLow))
                {
                    return false;
                }

                if (!_rawValue.Equals(impl._rawValue))
                {
                    return false;
                }

                if (!_value.Equals(impl._value))
                {
                    return false;
                }

                // Reached only when all eight fields matched.
                return true;
            }
        }
        
        
        /// <summary>
        /// Casting to object makes the null tests compare references instead of calling this
        /// operator again. With either side null, the result is true only when both are null.
        /// Otherwise Equals decides, including its handling of the exact runtime type.
        /// </summary>
        public static bool operator ==(AdChannelData a, AdChannelData b) 
        {
            if ((object) b == null  || (object) a == null)
            { 
                return object.ReferenceEquals(a, b);
            }
            return a.Equals(b);
        }
        /// <summary>
        /// Defined as the negation of ==, so the null rules there apply unchanged.
        /// </summary>
        public static bool operator !=(AdChannelData a, AdChannelData b) 
        {
            return !(a == b);
        }

        }

    #endregion
    #region [DataType:AdConverter]
    /// <summary>
    /// One converter with its id, name and array of channel records, reported as TypeId 4355.
    /// GetAdValues_Response carries an array of these. It overrides ToBinaryStream and
    /// ParseBinaryStream to write and read its three fields itself.
    /// </summary>
    [Data]
    internal class AdConverter : DeviceValueType
    {
        private TU16 _id;
        private TStringA _name;
        private TArray<AdChannelData> _channelData;

        public const ushort TypeId = 4355;

        /// <summary>
        /// Starts with default wrappers and an empty channel array rather than null fields.
        /// </summary>
        public AdConverter() 
        { 
            _id = new TU16();
            _name = new TStringA();
            _channelData = new TArray<AdChannelData>();
        }

        /// <summary>
        /// Stores the three arguments as given. The channel array passed in becomes this
        /// converter's array.
        /// </summary>
        public AdConverter(TU16 id, TStringA name, TArray<AdChannelData> channelData) 
        { 
            _id = id;
            _name = name;
            _channelData = channelData;
	    }
        /// Hardware Converter ID
        public TU16 Id { get { return _id; } set { _id = value;} }
        /// Converter name
        public TStringA Name { get { return _name; } set { _name = value;} }
        /// Converter Channel Data
        public AdChannelData[] ChannelData { get { return (AdChannelData[])_channelData; } set { _channelData = (TArray<AdChannelData>)value;} }

        /// <summary>
        /// Returns the TypeId constant.
        /// </summary>
        public override ushort Type_Id { get { return TypeId; } }

        /// <summary>
        /// A constant hash, as in AdChannelData, stays consistent with the field-based Equals below
        /// whatever the setters change.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Same scheme as AdChannelData.Equals, over three fields. Null gives false, a non-exact
        /// runtime type defers to the base Equals, and id, name and channel array must all match.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            if (obj.GetType() != typeof(AdConverter))
            {
                return base.Equals(obj);
            }
            else
            {
                AdConverter impl = (AdConverter)obj;
                if (!_id.Equals(impl._id))
                {
                    return false;
                }

                if (!_name.Equals(impl._name))
                {
                    return false;
                }

                // The channel arrays are compared through the TArray Equals call, not element by
                // element in this method.
                if (!_channelData.Equals(impl._channelData))
                {
                    return false;
                }

                return true;
            }
        }
        
        
        /// <summary>
        /// Null operands are compared by reference, so two nulls are equal and one null is not.
        /// Otherwise the field comparison in Equals decides.
        /// </summary>
        public static bool operator ==(AdConverter a, AdConverter b) 
        {
            if ((object) b == null  || (object) a == null)
            { 
                return object.ReferenceEquals(a, b);
            }
            return a.Equals(b);
        }
        /// <summary>
        /// Negation of ==, with the same null handling.
        /// </summary>
        public static bool operator !=(AdConverter a, AdConverter b) 
        {
            return !(a == b);
        }

        /// <summary>
        /// Writes id, name, then the channel array. ParseBinaryStream reads them in exactly this
        /// order, so reordering either side shifts every later field on the wire. Exceptions from
        /// the writers propagate unchanged.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                _id.ToBinaryStream(writer);
                _name.ToBinaryStream(writer);
                _channelData.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }
        /// <summary>
        /// Reads the three fields back in write order, replacing the current ones through out
        /// parameters. Parsed becomes Complete only after the last read returns.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack(reader, out _id);
                Globals.UnPack(reader, out _name);
                Globals.UnPack(reader, out _channelData);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Any failure marks the object Failed and rethrows. Fields read before the failure
                // keep their newly parsed values.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        
    }
    #endregion

    #region [Request:GetTemperatures]
    /// <summary>
    /// Request for function 1 on interface 32. It has no fields, so its payload is empty. It is
    /// paired with GetTemperatures_Response, which has the same Id and Func_Name.
    /// </summary>
    [Request]
    internal class GetTemperatures_Request : DeviceRequest<GetTemperatures_Request>
    {
        /// <summary>
        /// The Id for the GetTemperatures request
        /// </summary>
        public const byte Id = 1;

        /// <summary>
        /// Initializes a new instance of the <see cref = "GetTemperatures_Request"/> class.
        /// GetTemperatures request
        /// </summary>
        public GetTemperatures_Request()
        {
        }
        
        /// <summary>
        /// The getter always returns false. The DefaultValue attribute only records that default as
        /// metadata and does not affect the getter.
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return  "GetTemperatures";} }
        /// <summary>
        /// Every message type in this file reports interface 32. Func_Id then selects the function
        /// within it.
        /// </summary>
        public override byte Func_InterfaceId { get { return 32; } }
        /// <summary>
        /// A default timeout of 2, the same value as its response and as the other two Get
        /// requests.
        /// </summary>
        public override TU16 DefaultTimeOut { get { return (TU16)(ushort)2; } }

        /// <summary>
        /// Writes no bytes, because the request has no fields.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// There is nothing to read, so parsing marks the request Complete without touching the
        /// reader.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    #endregion

    #region [Response:GetTemperatures]
    /// <summary>
    /// Reply to function 1. Its whole payload is one TArray of Temperature records.
    /// </summary>
    [Response]
    internal class GetTemperatures_Response : DeviceResponse<GetTemperatures_Response>
    {
        private TArray<Temperature> _temperatures;

        /// <summary>
        /// The Id for the GetTemperatures Response
        /// </summary>
        public const byte Id = 1;

        /// <summary>
        /// Initializes a new instance of the <see cref = "GetTemperatures_Response"/> class.
        /// GetTemperatures Response
        /// </summary>
        public GetTemperatures_Response()
        {
            // Starts with an empty array, so the getter and ToBinaryStream have an array to work
            // with before any parse.
            _temperatures = new TArray<Temperature>();
        }
        
        /// <summary>
        /// Initializes a new instance of the <see cref = "GetTemperatures_Response"/> class.
        /// GetTemperatures Response
        /// </summary>
        public GetTemperatures_Response(
                TArray<Temperature> temperatures) 
        {
                // Keeps the array passed in as this response's payload.
                _temperatures = temperatures;
	    }

        /// <summary>
        /// Gets or sets Temperatures
        /// </summary>
        public Temperature[] Temperatures { get { return (Temperature[])_temperatures; } set { _temperatures = (TArray<Temperature>)value; } }
        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return  "GetTemperatures";} }
        public override byte Func_InterfaceId { get { return 32; } }
        public override TU16 DefaultTimeOut { get { return (TU16)(ushort)2; } }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The payload consists of the temperature array and nothing else.
                _temperatures.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Replaces the array with one read from the stream. Complete is set only after
                // that read returns.
                Globals.UnPack(reader, out _temperatures);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // A failed read leaves Parsed as Failed and rethrows to the caller.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    #endregion

    #region [Request:GetAdValues]
    /// <summary>
    /// Request for function 2, also with an empty payload. Its reply, GetAdValues_Response, carries
    /// the converter records.
    /// </summary>
    [Request]
    internal class GetAdValues_Request : DeviceRequest<GetAdValues_Request>
    {
        /// <summary>
        /// The Id for the GetAdValues request
        /// </summary>
        public const byte Id = 2;

        /// <summary>
        /// Initializes a new instance of the <see cref = "GetAdValues_Request"/> class.
        /// GetAdValues request
        /// </summary>
        public GetAdValues_Request()
        {
        }
        
        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return  "GetAdValues";} }
        public override byte Func_InterfaceId { get { return 32; } }
        public override TU16 DefaultTimeOut { get { return (TU16)(ushort)2; } }

        /// <summary>
        /// Writes no bytes, as the request has no fields.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// No fields to read, so parsing only sets Complete.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    #endregion

    #region [Response:GetAdValues]
    /// <summary>
    /// Reply to function 2. The payload is an array of AdConverter, each holding its own
    /// AdChannelData array, so the data nests two array levels deep.
    /// </summary>
    [Response]
    internal class GetAdValues_Response : DeviceResponse<GetAdValues_Response>
    {
        private TArray<AdConverter> _adConverters;

        /// <summary>
        /// The Id for the GetAdValues Response
        /// </summary>
        public const byte Id = 2;

        /// <summary>
        /// Initializes a new instance of the <see cref = "GetAdValues_Response"/> class.
        /// GetAdValues Response
        /// </summary>
        public GetAdValues_Response()
        {
            // Starts with an empty converter array until a parse or a setter replaces it.
            _adConverters = new TArray<AdConverter>();
        }
        
        /// <summary>
        /// Initializes a new instance of the <see cref = "GetAdValues_Response"/> class.
        /// GetAdValues Response
        /// </summary>
        public GetAdValues_Response(
                TArray<AdConverter> adConverters) 
        {
                _adConverters = adConverters;
	    }

        /// <summary>
        /// Gets or sets AD Converters
        /// </summary>
        public AdConverter[] AdConverters { get { return (AdConverter[])_adConverters; } set { _adConverters = (TArray<AdConverter>)value; } }
        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return  "GetAdValues";} }
        public override byte Func_InterfaceId { get { return 32; } }
        public override TU16 DefaultTimeOut { get { return (TU16)(ushort)2; } }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The whole payload is this one converter array.
                _adConverters.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads the converter array from the stream, replacing the current one. On an
                // exception Parsed is set to Failed and the error propagates.
                Globals.UnPack(reader, out _adConverters);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    #endregion

    #region [Request:GetSysInfo]
    /// <summary>
    /// Request for function 3 with an empty payload. The reply carries a single TU32 value.
    /// </summary>
    [Request]
    internal class GetSysInfo_Request : DeviceRequest<GetSysInfo_Request>
    {
        /// <summary>
        /// The Id for the GetSysInfo request
        /// </summary>
        public const byte Id = 3;

        /// <summary>
        /// Initializes a new instance of the <see cref = "GetSysInfo_Request"/> class.
        /// GetSysInfo request
        /// </summary>
        public GetSysInfo_Request()
        {
        }
        
        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return  "GetSysInfo";} }
        public override byte Func_InterfaceId { get { return 32; } }
        public override TU16 DefaultTimeOut { get { return (TU16)(ushort)2; } }

        /// <summary>
        /// Writes no bytes, as the request has no fields.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Nothing to read, so parsing only sets Complete.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    #endregion

    #region [Response:GetSysInfo]
    /// <summary>
    /// Reply to function 3. A single TU32, exposed as ProductOsBuild, is the entire payload.
    /// </summary>
    [Response]
    internal class GetSysInfo_Response : DeviceResponse<GetSysInfo_Response>
    {
        private TU32 _productOsBuild;

        /// <summary>
        /// The Id for the GetSysInfo Response
        /// </summary>
        public const byte Id = 3;

        /// <summary>
        /// Initializes a new instance of the <see cref = "GetSysInfo_Response"/> class.
        /// GetSysInfo Response
        /// </summary>
        public GetSysInfo_Response()
        {
            // Starts with a default wrapper, so ToBinaryStream has a value to write before any
            // parse.
            _productOsBuild = new TU32();
        }
        
        /// <summary>
        /// Initializes a new instance of the <see cref = "GetSysInfo_Response"/> class.
        /// GetSysInfo Response
        /// </summary>
        public GetSysInfo_Response(
                TU32 productOsBuild) 
        {
                _productOsBuild = productOsBuild;
	    }

        /// <summary>
        /// Gets or sets Product OS Build
        /// </summary>
        public TU32 ProductOsBuild { get { return _productOsBuild; } set { _productOsBuild = value; } }
        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return  "GetSysInfo";} }
        public override byte Func_InterfaceId { get { return 32; } }
        public override TU16 DefaultTimeOut { get { return (TU16)(ushort)2; } }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Writes the one TU32 field, which is all this response contains.
                _productOsBuild.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads the single field back. Complete is set only once that read returns.
                Globals.UnPack(reader, out _productOsBuild);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    #endregion

    #region [Request:SimCapabilityError]
    /// <summary>
    /// Request for function 4, the only request in this file with a payload: one TU16 capability
    /// id, written and read as its sole field. Its reply has no fields.
    /// </summary>
    [Request]
    internal class SimCapabilityError_Request : DeviceRequest<SimCapabilityError_Request>
    {
        private TU16 _capabilityId;
        /// <summary>
        /// The Id for the SimCapabilityError request
        /// </summary>
        public const byte Id = 4;

        /// <summary>
        /// Initializes a new instance of the <see cref = "SimCapabilityError_Request"/> class.
        /// SimCapabilityError request
        /// </summary>
        public SimCapabilityError_Request()
        {
            // Starts with a default wrapper, so ToBinaryStream has a value to write even if
            // CapabilityId is never set.
            _capabilityId = new TU16();
        }
        
        /// <summary>
        /// Initializes a new instance of the <see cref = "SimCapabilityError_Request"/> class.
        /// SimCapabilityError request
        /// </summary>
        public SimCapabilityError_Request(
                TU16 capabilityId) 
        {
                // Stores the given id as the request's only payload field.
                _capabilityId = capabilityId;
	    }
        /// <summary>
        /// Gets or sets the capability ID
        /// </summary>
        public TU16 CapabilityId { get { return _capabilityId; } set { _capabilityId = value; } }
        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return  "SimCapabilityError";} }
        public override byte Func_InterfaceId { get { return 32; } }
        /// <summary>
        /// A default timeout of 0, unlike the 2 returned by the three Get pairs. Its response uses
        /// the same 0.
        /// </summary>
        public override TU16 DefaultTimeOut { get { return (TU16)0; } }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The payload is just the capability id.
                _capabilityId.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads the capability id back, mirroring ToBinaryStream. A failure sets Failed and
        /// rethrows.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack(reader, out _capabilityId);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    #endregion

    #region [Response:SimCapabilityError]
    /// <summary>
    /// Reply to function 4. It carries no fields, so it writes nothing and parsing only marks it
    /// Complete.
    /// </summary>
    [Response]
    internal class SimCapabilityError_Response : DeviceResponse<SimCapabilityError_Response>
    {
        /// <summary>
        /// The Id for the SimCapabilityError Response
        /// </summary>
        public const byte Id = 4;

        /// <summary>
        /// Initializes a new instance of the <see cref = "SimCapabilityError_Response"/> class.
        /// SimCapabilityError Response
        /// </summary>
        public SimCapabilityError_Response()
        {
        }
        
        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return  "SimCapabilityError";} }
        public override byte Func_InterfaceId { get { return 32; } }
        /// <summary>
        /// The same 0 timeout as the matching request.
        /// </summary>
        public override TU16 DefaultTimeOut { get { return (TU16)0; } }

        /// <summary>
        /// No payload to write.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Nothing to read, so parsing only sets Complete.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    #endregion
}
