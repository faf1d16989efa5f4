/*
 * Defines the request and response messages for a set of firmware-related functions on interface
 * 50. Request classes serialize their payload fields to a BinaryWriter, and response classes,
 * along with some requests, parse a reply from a BinaryReader. ToBinaryStream writes fields in
 * declaration order and ParseBinaryStream reads them back in that same order, so together the two
 * methods fix the byte layout of each message. Enum fields go through
 * CalrivoSerializeRoot.WriteEnum and ReadEnum. The Brimeto wrapper values (TStringA, TBool, TU8,
 * TU32, TArray<T>) serialize themselves and are read back by Globals.UnPack. A request and
 * response with the same function name report the same Func_Id, Func_Name, interface id and
 * DefaultTimeOut.
 */
namespace DeviceMessages
{
    #region Using directives
    using System;
    using System.ComponentModel;
    using System.IO;
    using System.Security.Permissions;
    using System.Xml.Serialization;

    #endregion

    /// <summary>
    /// Request for function id 15. Its payload is a FileArea enum followed by nine wrapper values.
    /// ToBinaryStream writes them in declaration order, so adding, removing or reordering a field
    /// changes the bytes produced for this message.
    /// </summary>
    [Brimeto.Types.RequestAttribute()]
    internal class FwUpdateRequest : Brimeto.Types.Devices.DeviceRequest<FwUpdateRequest>
    {
        
        #region Field Declarations

        /// <summary>
        /// Serialized first, and through WriteEnum rather than its own ToBinaryStream, because it
        /// is a plain enum and not a Brimeto wrapper.
        /// </summary>
        private Brimeto.Core.FileTransfer.FileArea fileArea;
        
        /// <summary>
        /// Written second, right after the file area; its byte form is whatever
        /// TStringA.ToBinaryStream produces.
        /// </summary>
        private Brimeto.Types.TStringA fileName;
        
        /// <summary>
        /// Flag written as a TBool between the file name and the checksum.
        /// </summary>
        private Brimeto.Types.TBool forceSetWorking;
        
        /// <summary>
        /// The class never computes or verifies this checksum; it only carries and writes the value
        /// it was given.
        /// </summary>
        private Brimeto.Types.TU32 checksum;
        
        /// <summary>
        /// Written immediately after the checksum, as the second of the two TU32 values that carry
        /// data.
        /// </summary>
        private Brimeto.Types.TU32 loadAddress;
        
        /// <summary>
        /// The four reserved TU32 slots are written on every call to ToBinaryStream, so the payload
        /// length does not depend on whether callers set them.
        /// </summary>
        private Brimeto.Types.TU32 reserved0;
        
        private Brimeto.Types.TU32 reserved1;

        private Brimeto.Types.TU32 reserved2;

        private Brimeto.Types.TU32 reserved3;
        
        /// <summary>
        /// Written last, after the reserved block, so it ends the request payload.
        /// </summary>
        private Brimeto.Types.TStringA extra;

        /// <summary>
        /// Public constant, so other code can match function id 15 without an instance. Func_Id
        /// returns it, and FwUpdateResponse declares the same number.
        /// </summary>
        public const byte FuncIdValue = 15;

        #endregion

        #region Constructors

        /// <summary>
        /// Gives every field a starting value, so ToBinaryStream has something to write for each
        /// field on a freshly created request.
        /// </summary>
        public FwUpdateRequest()
            : 
                base()
        {
			// Casting the literal 0 selects the FileArea value whose underlying number is zero,
			// whether or not a named member has that value.
			this.fileArea = ((Brimeto.Core.FileTransfer.FileArea)(0));
			
			this.fileName = new Brimeto.Types.TStringA();
			
			this.forceSetWorking = new Brimeto.Types.TBool();
			
			this.checksum = new Brimeto.Types.TU32();
			
			this.loadAddress = new Brimeto.Types.TU32();
			
			this.reserved0 = new Brimeto.Types.TU32();
			
			this.reserved1 = new Brimeto.Types.TU32();

			this.reserved2 = new Brimeto.Types.TU32();

			this.reserved3 = new Brimeto.Types.TU32();
			
			this.extra = new Brimeto.Types.TStringA();
        }
        
        /// <summary>
        /// Stores each argument exactly as given, with no checks or substitutions. The wrapper
        /// passed in here is the same one ToBinaryStream later writes.
        /// </summary>
        public FwUpdateRequest(
            Brimeto.Core.FileTransfer.FileArea fileArea, 
            Brimeto.Types.TStringA fileName, 
            Brimeto.Types.TBool forceSetWorking, 
            Brimeto.Types.TU32 checksum, 
            Brimeto.Types.TU32 loadAddress, 
            Brimeto.Types.TU32 reserved0, 
            Brimeto.Types.TU32 reserved1, 
            Brimeto.Types.TU32 reserved2, 
            Brimeto.Types.TU32 reserved3, 
            Brimeto.Types.TStringA extra) 
			: 
                base()
        {
			this.fileArea = fileArea;
			
			this.fileName = fileName;
			
			this.forceSetWorking = forceSetWorking;
			
			this.checksum = checksum;
			
			this.loadAddress = loadAddress;
			
			this.reserved0 = reserved0;
			
			this.reserved1 = reserved1;

			this.reserved2 = reserved2;

			this.reserved3 = reserved3;
			
			this.extra = extra;
        }

        #endregion

        #region Property's

        /// <summary>
        /// Like every property in this class, this is a plain accessor over its field. Setters do
        /// no validation, so whatever is stored is what gets serialized.
        /// </summary>
        public Brimeto.Core.FileTransfer.FileArea FileArea
        {
            get
            {
                return fileArea;
            }

            set
            {
                fileArea = value;
            }
        }
        
        public Brimeto.Types.TStringA FileName
        {
            get
            {
                return fileName;
            }

            set
            {
                fileName = value;
            }
        }
        
        public Brimeto.Types.TBool ForceSetWorking
        {
            get
            {
                return forceSetWorking;
            }

            set
            {
                forceSetWorking = value;
            }
        }
        
        public Brimeto.Types.TU32 Checksum 
        {
            get
            {
                return checksum;
            }

            set
            {
                checksum = value;
            }
        }
        
        public Brimeto.Types.TU32 LoadAddress 
        {
            get
            {
                return loadAddress;
            }

            set
            {
                loadAddress = value;
            }
        }
        
        /// <summary>
        /// The reserved slots can be read and set like the other fields, and are serialized in
        /// order, Reserved0 through Reserved3.
        /// </summary>
        public Brimeto.Types.TU32 Reserved0 
        {
            get
            {
                return reserved0;
            }

            set
            {
                reserved0 = value;
            }
        }
        
        public Brimeto.Types.TU32 Reserved1 
        {
            get
            {
                return reserved1;
            }

            set
            {
                reserved1 = value;
            }
        }

        public Brimeto.Types.TU32 Reserved2 
        {
            get
            {
                return reserved2;
            }

            set
            {
                reserved2 = value;
            }
        }

        public Brimeto.Types.TU32 Reserved3 
        {
            get
            {
                return reserved3;
            }

            set
            {
                reserved3 = value;
            }
        }
        
        public Brimeto.Types.TStringA Extra
        {
            get
            {
                return extra;
            }

            set
            {
                extra = value;
            }
        }
        #endregion

        #region Enquiry Property's
        
        /// <summary>
        /// DefaultValue(false) is component-model metadata matching the constant below; it has no
        /// effect on what the getter returns.
        /// </summary>
        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal 
        { 
            get 
            { 
                return false; 
            }
        }

        /// <summary>
        /// Returns the constant 15 it shares with FwUpdateResponse, which ties the two classes to
        /// one function code.
        /// </summary>
        public override byte Func_Id 
        { 
            get 
            { 
                return FwUpdateRequest.FuncIdValue; 
            }
        }

        /// <summary>
        /// FwUpdateResponse returns the same name string.
        /// </summary>
        public override string Func_Name
        { 
            get 
            { 
                return "FwUpdate"; 
            }
        }

        /// <summary>
        /// All message classes in this namespace return interface id 50.
        /// </summary>
        public override byte Func_InterfaceId
        { 
            get 
            { 
                return 50; 
            }
        }
        
        /// <summary>
        /// The explicit cast turns the int literal 3 into a TU16, which needs a conversion defined
        /// on TU16. FwUpdateResponse returns the same 3.
        /// </summary>
        public override Brimeto.Types.TU16 DefaultTimeOut 
        { 
            get 
            {
				return ((Brimeto.Types.TU16)(3));
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Writes ten values in a fixed order: file area, file name, flag, checksum, load address,
        /// four reserved words, then extra. Any decoder must read them in exactly this order.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
				// The FileArea type argument tells WriteEnum which enum it is encoding. Elsewhere
				// in this namespace, ReadEnum with a matching type argument decodes such values.
				Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<Brimeto.Core.FileTransfer.FileArea>(this.fileArea, writer);
                
                this.fileName.ToBinaryStream(writer);
                
                this.forceSetWorking.ToBinaryStream(writer);
                
                this.checksum.ToBinaryStream(writer);
                
                this.loadAddress.ToBinaryStream(writer);
                
                this.reserved0.ToBinaryStream(writer);
                
                this.reserved1.ToBinaryStream(writer);

                this.reserved2.ToBinaryStream(writer);
                
                this.reserved3.ToBinaryStream(writer);
                
                this.extra.ToBinaryStream(writer);
            }
            catch (System.Exception exc)
            {
				// A bare throw rethrows the caught exception with its original stack trace, so
				// callers see the original failure. Bytes already written before the failure stay
				// in the writer.
				throw;
			}
		}

		#endregion
        #region Operators
        #endregion

    }
    
    /// <summary>
    /// Response for function id 15 with no payload. It writes no bytes and reads none, so parsing
    /// it only marks it Complete.
    /// </summary>
    [Brimeto.Types.ResponseAttribute()]
    internal class FwUpdateResponse : Brimeto.Types.Devices.DeviceResponse<FwUpdateResponse>
    {
        #region Field Declarations

        /// <summary>
        /// Same value as FwUpdateRequest.FuncIdValue, so the request and its response agree on the
        /// function code.
        /// </summary>
        public const byte FuncIdValue = 15;

        #endregion

        #region Constructors

        public FwUpdateResponse()
            : 
                base()
        {
        }

        #endregion

        #region Enquiry Property's
        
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
                return FwUpdateResponse.FuncIdValue; 
            }
        }

        public override string Func_Name
        { 
            get 
            { 
                return "FwUpdate"; 
            }
        }

        public override byte Func_InterfaceId
        { 
            get 
            { 
                return 50; 
            }
        }
        
        public override Brimeto.Types.TU16 DefaultTimeOut 
        { 
            get 
            {
				// Returns 3, matching FwUpdateRequest.DefaultTimeOut.
				return ((Brimeto.Types.TU16)(3));
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Empty because the response has no fields; serializing it produces zero bytes.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
        }
        
        /// <summary>
        /// Reads nothing from reader and ignores count, so the status becomes Complete whatever the
        /// reply contained.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception exc)
            {
                // Set to Failed before rethrowing, so code that catches the exception can still
                // inspect the status of this instance.
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }           
        }
		#endregion
        #region Operators
        #endregion

    }

    /// <summary>
    /// Request for function id 16 carrying one tag string. ParseBinaryStream can also rebuild it
    /// from bytes, using the same single-field layout ToBinaryStream writes.
    /// </summary>
    [Brimeto.Types.RequestAttribute()]
    internal class QueryJtagRequest : Brimeto.Types.Devices.DeviceRequest<QueryJtagRequest>
    {
        
        #region Field Declarations
        
        /// <summary>
        /// The only payload field, so the wire form of this request is one TStringA.
        /// </summary>
        private Brimeto.Types.TStringA tag;

        public const byte FuncIdValue = 16;

        #endregion

        #region Constructors

        public QueryJtagRequest()
            : 
                base()
        {
			// Default instance, so ToBinaryStream has a tag to write before any value is assigned.
			this.tag = new Brimeto.Types.TStringA();
        }
        
        public QueryJtagRequest(
            Brimeto.Types.TStringA tag) 
			: 
                base()
        {
			// Stored as given, with no check.
			this.tag = tag;
        }

        #endregion

        #region Property's
        
        public Brimeto.Types.TStringA Tag
        {
            get
            {
                return tag;
            }

            set
            {
                tag = value;
            }
        }

        #endregion

        #region Enquiry Property's
        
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
                return QueryJtagRequest.FuncIdValue; 
            }
        }

        public override string Func_Name
        { 
            get 
            { 
                return "QueryJtag"; 
            }
        }

        public override byte Func_InterfaceId
        { 
            get 
            { 
                return 50; 
            }
        }
        
        public override Brimeto.Types.TU16 DefaultTimeOut 
        { 
            get 
            {
				// Returns 0, as does QueryJtagResponse.
				return ((Brimeto.Types.TU16)(0));
            }
        }
        #endregion

        #region Methods
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
				// One call writes the whole payload.
				this.tag.ToBinaryStream(writer);
            }
            catch (System.Exception exc)
            {
				throw;
			}
		}
        
        /// <summary>
        /// The count argument is not used; UnPack alone decides how many bytes the tag consumes.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
				// UnPack writes straight into the field through the out argument, replacing the
				// instance the constructor created.
				Brimeto.Types.Globals.UnPack<Brimeto.Types.TStringA>(reader, out this.tag);

                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception exc)
            {
                // Failed is recorded before rethrowing. The tag keeps whatever UnPack assigned to
                // it before the failure.
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }           
        }
		#endregion
        #region Operators
        #endregion

    }

    /// <summary>
    /// Response for function id 16. Its payload is an array of DeviceIdentityValue entries, written
    /// and read as a single TArray.
    /// </summary>
    [Brimeto.Types.ResponseAttribute()]
    internal class QueryJtagResponse : Brimeto.Types.Devices.DeviceResponse<QueryJtagResponse>
    {
        
        #region Field Declarations
        
        /// <summary>
        /// Kept as a TArray so it can serialize itself; the JtagInfos property converts to and from
        /// a plain array.
        /// </summary>
        private Brimeto.Types.TArray<DeviceIdentityValue> jtagInfos;

        public const byte FuncIdValue = 16;

        #endregion

        #region Constructors

        public QueryJtagResponse()
            : 
                base()
        {
			// Default-constructed, so ToBinaryStream has an instance to call before any parse
			// fills the field.
			this.jtagInfos = new Brimeto.Types.TArray<DeviceIdentityValue>();
        }
        
        public QueryJtagResponse(
            Brimeto.Types.TArray<DeviceIdentityValue> jtagInfoArray) 
			: 
                base()
        {
			// The parameter is named differently from the field but is stored directly, without
			// conversion.
			this.jtagInfos = jtagInfoArray;
        }

        #endregion

        #region Property's
        
        /// <summary>
        /// Both accessors depend on conversions between TArray&lt;DeviceIdentityValue&gt; and
        /// DeviceIdentityValue[] defined by TArray, because C# has no built-in conversion between a
        /// wrapper type and an array type. Whether the array is shared or copied is decided by
        /// those conversions.
        /// </summary>
        public DeviceIdentityValue[] JtagInfos 
        {
            get
            {
                return (DeviceIdentityValue[])jtagInfos;
            }

            set
            {
                jtagInfos = (Brimeto.Types.TArray<DeviceIdentityValue>)value;
            }
        }

        #endregion

        #region Enquiry Property's
        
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
                return QueryJtagResponse.FuncIdValue; 
            }
        }

        public override string Func_Name
        { 
            get 
            { 
                return "QueryJtag"; 
            }
        }

        public override byte Func_InterfaceId
        { 
            get 
            { 
                return 50; 
            }
        }
        
        public override Brimeto.Types.TU16 DefaultTimeOut 
        { 
            get 
            {
				return ((Brimeto.Types.TU16)(0));
            }
        }
        #endregion

        #region Methods
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
				// The whole array, including any length framing TArray uses, is written by the
				// TArray itself.
				this.jtagInfos.ToBinaryStream(writer);
            }
            catch (System.Exception exc)
            {
				throw;
			}
		}
        
        /// <summary>
        /// Fills jtagInfos with a single UnPack call. The count argument is ignored, so TArray's
        /// own encoding decides how many entries are read.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
				// The out argument replaces the field with the TArray that UnPack produces.
				Brimeto.Types.Globals.UnPack<Brimeto.Types.TArray<DeviceIdentityValue>>(reader, out this.jtagInfos);

                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception exc)
            {
                // Marks the parse as failed before rethrowing, so a half-read reply is never left
                // marked Complete.
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }           
        }
		#endregion
        #region Operators
        #endregion

    }

    /// <summary>
    /// Request for function id 39. Its only payload is a list of file names, held as
    /// TArray&lt;TStringA&gt;.
    /// </summary>
    [Brimeto.Types.RequestAttribute()]
    internal class FwUpdateSubControllerRequest : Brimeto.Types.Devices.DeviceRequest<FwUpdateSubControllerRequest>
    {
        
        #region Field Declarations
        
        /// <summary>
        /// The list is serialized as one TArray; the count and order of names follow whatever the
        /// caller stored.
        /// </summary>
        private Brimeto.Types.TArray<Brimeto.Types.TStringA> fileNameList;

        public const byte FuncIdValue = 39;

        #endregion

        #region Constructors

        public FwUpdateSubControllerRequest()
            : 
                base()
        {
			// Default-constructed list, so ToBinaryStream always has an instance to write.
			this.fileNameList = new Brimeto.Types.TArray<Brimeto.Types.TStringA>();
        }
        
        public FwUpdateSubControllerRequest(
            Brimeto.Types.TArray<Brimeto.Types.TStringA> fileNameList) 
			: 
                base()
        {
			// Stores the list as given.
			this.fileNameList = fileNameList;
        }

        #endregion

        #region Property's
        
        /// <summary>
        /// Converts between the TArray field and a TStringA[] through TArray's conversions.
        /// Assigning an array replaces the whole list.
        /// </summary>
        public Brimeto.Types.TStringA[] FileNameList 
        {
            get
            {
                return (Brimeto.Types.TStringA[])fileNameList;
            }

            set
            {
                fileNameList = (Brimeto.Types.TArray<Brimeto.Types.TStringA>)value;
            }
        }

        #endregion

        #region Enquiry Property's
        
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
                return FwUpdateSubControllerRequest.FuncIdValue; 
            }
        }

        public override string Func_Name
        { 
            get 
            { 
                return "FwUpdateSubController"; 
            }
        }

        public override byte Func_InterfaceId
        { 
            get 
            { 
                return 50; 
            }
        }
        
        public override Brimeto.Types.TU16 DefaultTimeOut 
        { 
            get 
            {
				// Returns 0, as does FwUpdateSubControllerResponse.
				return ((Brimeto.Types.TU16)(0));
            }
        }
        #endregion

        #region Methods
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
				// The entire payload is the list written by TArray.
				this.fileNameList.ToBinaryStream(writer);
            }
            catch (System.Exception exc)
            {
				throw;
			}
		}
        
        /// <summary>
        /// The count argument is unused; UnPack decides where the list ends.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
				// Reads the list back in the same TArray<TStringA> shape that ToBinaryStream
				// writes.
				Brimeto.Types.Globals.UnPack<Brimeto.Types.TArray<Brimeto.Types.TStringA>>(reader, out this.fileNameList);

                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception exc)
            {
                // Failed is set before rethrowing, so callers can tell this parse did not finish.
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }           
        }
		#endregion
        #region Operators
        #endregion

    }

    /// <summary>
    /// Response for function id 39 with no payload, handled the same way as FwUpdateResponse.
    /// </summary>
    [Brimeto.Types.ResponseAttribute()]
    internal class FwUpdateSubControllerResponse : Brimeto.Types.Devices.DeviceResponse<FwUpdateSubControllerResponse>
    {
        #region Field Declarations

        /// <summary>
        /// Matches FwUpdateSubControllerRequest.FuncIdValue.
        /// </summary>
        public const byte FuncIdValue = 39;

        #endregion

        #region Constructors

        public FwUpdateSubControllerResponse()
            : 
                base()
        {
        }

        #endregion

        #region Enquiry Property's
        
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
                return FwUpdateSubControllerResponse.FuncIdValue; 
            }
        }

        public override string Func_Name
        { 
            get 
            { 
                return "FwUpdateSubController"; 
            }
        }

        public override byte Func_InterfaceId
        { 
            get 
            { 
                return 50; 
            }
        }
        
        public override Brimeto.Types.TU16 DefaultTimeOut 
        { 
            get 
            {
				return ((Brimeto.Types.TU16)(0));
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Writes nothing, because the response has no fields.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
        }
        
        /// <summary>
        /// Marks the response Complete without touching reader or count.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception exc)
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }           
        }
		#endregion
        #region Operators
        #endregion

    }

    /// <summary>
    /// Request for function id 44. It carries a remove flag followed by a list of file names, and
    /// the flag comes before the list in the bytes.
    /// </summary>
    [Brimeto.Types.RequestAttribute()]
    internal class FirmwareFilesRequest : Brimeto.Types.Devices.DeviceRequest<FirmwareFilesRequest>
    {
        
        #region Field Declarations
        
        /// <summary>
        /// Written first, as a TBool.
        /// </summary>
        private Brimeto.Types.TBool remove;
        
        /// <summary>
        /// Written after the flag, as a TArray&lt;TStringA&gt;; FirmwareFilesResponse uses the same
        /// list type.
        /// </summary>
        private Brimeto.Types.TArray<Brimeto.Types.TStringA> files;

        public const byte FuncIdValue = 44;

        #endregion

        #region Constructors

        public FirmwareFilesRequest()
            : 
                base()
        {
			// Both fields start as default wrapper instances, so a new request serializes without
			// any setup.
			this.remove = new Brimeto.Types.TBool();
			
			this.files = new Brimeto.Types.TArray<Brimeto.Types.TStringA>();
        }
        
        public FirmwareFilesRequest(
            Brimeto.Types.TBool remove, 
            Brimeto.Types.TArray<Brimeto.Types.TStringA> files) 
			: 
                base()
        {
			// Stores both arguments as given.
			this.remove = remove;
			
			this.files = files;
        }

        #endregion

        #region Property's
        
        public Brimeto.Types.TBool Remove
        {
            get
            {
                return remove;
            }

            set
            {
                remove = value;
            }
        }
        
        /// <summary>
        /// Converts between the TArray field and a TStringA[] through TArray's conversions, the
        /// same way the response's Files property does.
        /// </summary>
        public Brimeto.Types.TStringA[] Files 
        {
            get
            {
                return (Brimeto.Types.TStringA[])files;
            }

            set
            {
                files = (Brimeto.Types.TArray<Brimeto.Types.TStringA>)value;
            }
        }

        #endregion

        #region Enquiry Property's
        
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
                return FirmwareFilesRequest.FuncIdValue; 
            }
        }

        public override string Func_Name
        { 
            get 
            { 
                return "FirmwareFiles"; 
            }
        }

        public override byte Func_InterfaceId
        { 
            get 
            { 
                return 50; 
            }
        }
        
        public override Brimeto.Types.TU16 DefaultTimeOut 
        { 
            get 
            {
				// Returns 0, matching FirmwareFilesResponse.
				return ((Brimeto.Types.TU16)(0));
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Order matters: the flag first, then the list.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
				this.remove.ToBinaryStream(writer);
                
                this.files.ToBinaryStream(writer);
            }
            catch (System.Exception exc)
            {
				throw;
			}
		}
		#endregion
        #region Operators
        #endregion

    }

    /// <summary>
    /// Response for function id 44. Its payload is just a file list.
    /// </summary>
    [Brimeto.Types.ResponseAttribute()]
    internal class FirmwareFilesResponse : Brimeto.Types.Devices.DeviceResponse<FirmwareFilesResponse>
    {
        
        #region Field Declarations
        
        /// <summary>
        /// Kept as a TArray so it can be unpacked and written directly.
        /// </summary>
        private Brimeto.Types.TArray<Brimeto.Types.TStringA> files;

        public const byte FuncIdValue = 44;

        #endregion

        #region Constructors

        public FirmwareFilesResponse()
            : 
                base()
        {
			// Default-constructed, so ToBinaryStream works before any parse.
			this.files = new Brimeto.Types.TArray<Brimeto.Types.TStringA>();
        }
        
        public FirmwareFilesResponse(
            Brimeto.Types.TArray<Brimeto.Types.TStringA> files) 
			: 
                base()
        {
			this.files = files;
        }

        #endregion

        #region Property's
        
        /// <summary>
        /// Converts through TArray's conversions. Reading after ParseBinaryStream returns the
        /// unpacked list.
        /// </summary>
        public Brimeto.Types.TStringA[] Files 
        {
            get
            {
                return (Brimeto.Types.TStringA[])files;
            }

            set
            {
                files = (Brimeto.Types.TArray<Brimeto.Types.TStringA>)value;
            }
        }

        #endregion

        #region Enquiry Property's
        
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
                return FirmwareFilesResponse.FuncIdValue; 
            }
        }

        public override string Func_Name
        { 
            get 
            { 
                return "FirmwareFiles"; 
            }
        }

        public override byte Func_InterfaceId
        { 
            get 
            { 
                return 50; 
            }
        }
        
        public override Brimeto.Types.TU16 DefaultTimeOut 
        { 
            get 
            {
				return ((Brimeto.Types.TU16)(0));
            }
        }
        #endregion

        #region Methods
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
				// Writes the list in the same form ParseBinaryStream reads.
				this.files.ToBinaryStream(writer);
            }
            catch (System.Exception exc)
            {
				throw;
			}
		}
        
        /// <summary>
        /// The count argument is ignored; the TArray encoding decides how much is read.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
				// The out argument replaces the default list with the decoded one.
				Brimeto.Types.Globals.UnPack<Brimeto.Types.TArray<Brimeto.Types.TStringA>>(reader, out this.files);

                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception exc)
            {
                // Failed is set before rethrowing, so callers can check whether the list was fully
                // read.
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }           
        }
		#endregion
        #region Operators
        #endregion

    }

    /// <summary>
    /// Request for function id 45 carrying a list of tag strings.
    /// </summary>
    [Brimeto.Types.RequestAttribute()]
    internal class QuerySubControllerRequest : Brimeto.Types.Devices.DeviceRequest<QuerySubControllerRequest>
    {
        
        #region Field Declarations
        
        /// <summary>
        /// The only payload field, serialized as one TArray&lt;TStringA&gt;.
        /// </summary>
        private Brimeto.Types.TArray<Brimeto.Types.TStringA> tags;

        public const byte FuncIdValue = 45;

        #endregion

        #region Constructors

        public QuerySubControllerRequest()
            : 
                base()
        {
			// Default-constructed, so a new request can be serialized at once.
			this.tags = new Brimeto.Types.TArray<Brimeto.Types.TStringA>();
        }
        
        public QuerySubControllerRequest(
            Brimeto.Types.TArray<Brimeto.Types.TStringA> tags) 
			: 
                base()
        {
			// Stores the list as given.
			this.tags = tags;
        }

        #endregion

        #region Property's
        
        /// <summary>
        /// Converts between TArray and TStringA[] through TArray's conversions; setting it replaces
        /// the whole list.
        /// </summary>
        public Brimeto.Types.TStringA[] Tags 
        {
            get
            {
                return (Brimeto.Types.TStringA[])tags;
            }

            set
            {
                tags = (Brimeto.Types.TArray<Brimeto.Types.TStringA>)value;
            }
        }

        #endregion

        #region Enquiry Property's
        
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
                return QuerySubControllerRequest.FuncIdValue; 
            }
        }

        public override string Func_Name
        { 
            get 
            { 
                return "QuerySubController"; 
            }
        }

        public override byte Func_InterfaceId
        { 
            get 
            { 
                return 50; 
            }
        }
        
        public override Brimeto.Types.TU16 DefaultTimeOut 
        { 
            get 
            {
				// Returns 10, the same as QuerySubControllerResponse and the largest
				// DefaultTimeOut in this namespace.
				return ((Brimeto.Types.TU16)(10));
            }
        }
        #endregion

        #region Methods
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
				// The tag list is the whole payload.
				this.tags.ToBinaryStream(writer);
            }
            catch (System.Exception exc)
            {
				throw;
			}
		}
        
        /// <summary>
        /// The count argument is unused; UnPack alone consumes the list.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
				Brimeto.Types.Globals.UnPack<Brimeto.Types.TArray<Brimeto.Types.TStringA>>(reader, out this.tags);

                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception exc)
            {
                // Failed is recorded before the exception propagates.
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }           
        }
		#endregion
        #region Operators
        #endregion

    }

    /// <summary>
    /// Response reporting which binary is active, as a SubControllerBinary value, and the firmware
    /// version string.
    /// </summary>
    [Brimeto.Types.ResponseAttribute()]
    internal class QuerySubControllerResponse : Brimeto.Types.Devices.DeviceResponse<QuerySubControllerResponse>
    {
        
        #region Field Declarations
        
        /// <summary>
        /// SubControllerBinary is used exactly as declared elsewhere. Only its member a appears in this
        /// file, as the default value.
        /// </summary>
        private SubControllerBinary activeBinary;
        
        /// <summary>
        /// Read after activeBinary, so if unpacking this string fails, activeBinary already holds
        /// the newly read value.
        /// </summary>
        private Brimeto.Types.TStringA firmwareVersion;

        /// <summary>
        /// Shares function id 45 with QuerySubControllerRequest.
        /// </summary>
        public const byte FuncIdValue = 45;

        #endregion

        #region Constructors

        public QuerySubControllerResponse()
            : 
                base()
        {
			this.activeBinary = SubControllerBinary.a;
			
			// Default wrapper instance, so ToBinaryStream can write a version before any parse.
			this.firmwareVersion = new Brimeto.Types.TStringA();
        }
        
        public QuerySubControllerResponse(
            SubControllerBinary activeBinary, 
            Brimeto.Types.TStringA firmwareVersion) 
			: 
                base()
        {
			// Stores the enum and the version string as given, with no checks.
			this.activeBinary = activeBinary;
			
			this.firmwareVersion = firmwareVersion;
        }

        #endregion

        #region Property's
        
        public SubControllerBinary ActiveBinary
        {
            get
            {
                return activeBinary;
            }

            set
            {
                activeBinary = value;
            }
        }
        
        public Brimeto.Types.TStringA FirmwareVersion
        {
            get
            {
                return firmwareVersion;
            }

            set
            {
                firmwareVersion = value;
            }
        }

        #endregion

        #region Enquiry Property's
        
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
                return QuerySubControllerResponse.FuncIdValue; 
            }
        }

        public override string Func_Name
        { 
            get 
            { 
                return "QuerySubController"; 
            }
        }

        public override byte Func_InterfaceId
        { 
            get 
            { 
                return 50; 
            }
        }
        
        public override Brimeto.Types.TU16 DefaultTimeOut 
        { 
            get 
            {
				// Returns 10, matching QuerySubControllerRequest.
				return ((Brimeto.Types.TU16)(10));
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Writes the enum first and then the version string, the same order ParseBinaryStream
        /// reads. A response this class writes can therefore be parsed back by it.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
				Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<SubControllerBinary>(this.activeBinary, writer);
                
                this.firmwareVersion.ToBinaryStream(writer);
            }
            catch (System.Exception exc)
            {
				throw;
			}
		}
        
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
				// ReadEnum decodes using the same encoding WriteEnum uses. The cast back to SubControllerBinary
				// does not check that the value is a defined member.
				this.activeBinary = ((SubControllerBinary)Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<SubControllerBinary>(reader));
                
                // The version string is read only after the enum has been decoded.
                Brimeto.Types.Globals.UnPack<Brimeto.Types.TStringA>(reader, out this.firmwareVersion);

                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception exc)
            {
                // Fields changed before the failure are not restored, so when the status is
                // Failed, activeBinary and firmwareVersion may not form a consistent pair.
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }           
        }
		#endregion
        #region Operators
        #endregion

    }

    /// <summary>
    /// Request for function id 48. Its payload is a FwBankStatusDescr enum followed by a one-byte
    /// bank number.
    /// </summary>
    [Brimeto.Types.RequestAttribute()]
    internal class SetFwBankStatusRequest : Brimeto.Types.Devices.DeviceRequest<SetFwBankStatusRequest>
    {
        
        #region Field Declarations
        
        /// <summary>
        /// Serialized first, through WriteEnum.
        /// </summary>
        private FwBankStatusDescr newStatus;
        
        /// <summary>
        /// The bank number is a TU8 written after the status. No range check happens in this class.
        /// </summary>
        private Brimeto.Types.TU8 bank;

        public const byte FuncIdValue = 48;

        #endregion

        #region Constructors

        public SetFwBankStatusRequest()
            : 
                base()
        {
			// The default status is the FwBankStatusDescr value whose underlying number is zero, written as 0U.
			// The cast compiles only if FwBankStatusDescr's underlying type accepts an unsigned constant.
			this.newStatus = ((FwBankStatusDescr)0U);
			
			this.bank = new Brimeto.Types.TU8();
        }
        
        public SetFwBankStatusRequest(
            FwBankStatusDescr newStatus, 
            Brimeto.Types.TU8 bank) 
			: 
                base()
        {
			// Stores both arguments as given.
			this.newStatus = newStatus;
			
			this.bank = bank;
        }

        #endregion

        #region Property's
        
        public FwBankStatusDescr NewStatus
        {
            get
            {
                return newStatus;
            }

            set
            {
                newStatus = value;
            }
        }
        
        public Brimeto.Types.TU8 Bank
        {
            get
            {
                return bank;
            }

            set
            {
                bank = value;
            }
        }

        #endregion

        #region Enquiry Property's
        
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
                return SetFwBankStatusRequest.FuncIdValue; 
            }
        }

        public override string Func_Name
        { 
            get 
            { 
                return "SetFwBankStatus"; 
            }
        }

        public override byte Func_InterfaceId
        { 
            get 
            { 
                return 50; 
            }
        }
        
        public override Brimeto.Types.TU16 DefaultTimeOut 
        { 
            get 
            {
				// Returns 0, as does SetFwBankStatusResponse.
				return ((Brimeto.Types.TU16)(0));
            }
        }
        #endregion

        #region Methods
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
				// The enum comes first in the bytes, and ParseBinaryStream depends on that order.
				Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<FwBankStatusDescr>(this.newStatus, writer);
                
                this.bank.ToBinaryStream(writer);
            }
            catch (System.Exception exc)
            {
				throw;
			}
		}
        
        /// <summary>
        /// The count argument is unused; the enum and the bank are read in the same order they are
        /// written.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
				// As with activeBinary, the cast after ReadEnum adds no check that the number
				// names a defined status.
				this.newStatus = ((FwBankStatusDescr)Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<FwBankStatusDescr>(reader));
                
                // Read only after the status, so a failure here leaves newStatus already updated.
                Brimeto.Types.Globals.UnPack<Brimeto.Types.TU8>(reader, out this.bank);

                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception exc)
            {
                // Failed is set before rethrowing, so a partly read request is not treated as
                // complete.
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }           
        }
		#endregion
        #region Operators
        #endregion

    }

    /// <summary>
    /// Response for function id 48 with no payload.
    /// </summary>
    [Brimeto.Types.ResponseAttribute()]
    internal class SetFwBankStatusResponse : Brimeto.Types.Devices.DeviceResponse<SetFwBankStatusResponse>
    {
        #region Field Declarations

        /// <summary>
        /// Matches SetFwBankStatusRequest.FuncIdValue.
        /// </summary>
        public const byte FuncIdValue = 48;

        #endregion

        #region Constructors

        public SetFwBankStatusResponse()
            : 
                base()
        {
        }

        #endregion

        #region Enquiry Property's
        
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
                return SetFwBankStatusResponse.FuncIdValue; 
            }
        }

        public override string Func_Name
        { 
            get 
            { 
                return "SetFwBankStatus"; 
            }
        }

        public override byte Func_InterfaceId
        { 
            get 
            { 
                return 50; 
            }
        }
        
        public override Brimeto.Types.TU16 DefaultTimeOut 
        { 
            get 
            {
				return ((Brimeto.Types.TU16)(0));
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Writes nothing, because the response has no fields.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
        }
        
        /// <summary>
        /// Sets Complete without reading, whatever count says.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception exc)
            {
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }           
        }
		#endregion
        #region Operators
        #endregion

    }

    /// <summary>
    /// Request for function id 49 naming a source bank and a destination bank. Nothing here checks
    /// that the two differ.
    /// </summary>
    [Brimeto.Types.RequestAttribute()]
    internal class CopyFwBankRequest : Brimeto.Types.Devices.DeviceRequest<CopyFwBankRequest>
    {
        
        #region Field Declarations
        
        /// <summary>
        /// Written and read first, before destinationBank.
        /// </summary>
        private Brimeto.Types.TU8 sourceBank;
        
        /// <summary>
        /// Written and read second.
        /// </summary>
        private Brimeto.Types.TU8 destinationBank;

        public const byte FuncIdValue = 49;

        #endregion

        #region Constructors

        public CopyFwBankRequest()
            : 
                base()
        {
			// Both banks start as default TU8 instances.
			this.sourceBank = new Brimeto.Types.TU8();
			
			this.destinationBank = new Brimeto.Types.TU8();
        }
        
        public CopyFwBankRequest(
            Brimeto.Types.TU8 sourceBank, 
            Brimeto.Types.TU8 destinationBank) 
			: 
                base()
        {
			// Stores both arguments as given, in the roles their names state.
			this.sourceBank = sourceBank;
			
			this.destinationBank = destinationBank;
        }

        #endregion

        #region Property's
        
        public Brimeto.Types.TU8 SourceBank
        {
            get
            {
                return sourceBank;
            }

            set
            {
                sourceBank = value;
            }
        }
        
        public Brimeto.Types.TU8 DestinationBank
        {
            get
            {
                return destinationBank;
            }

            set
            {
                destinationBank = value;
            }
        }

        #endregion

        #region Enquiry Property's
        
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
                return CopyFwBankRequest.FuncIdValue; 
            }
        }

        public override string Func_Name
        { 
            get 
            { 
                return "CopyFwBank"; 
            }
        }

        public override byte Func_InterfaceId
        { 
            get 
            { 
                return 50; 
            }
        }
        
        public override Brimeto.Types.TU16 DefaultTimeOut 
        { 
            get 
            {
				// Returns 0.
				return ((Brimeto.Types.TU16)(0));
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Source is written before destination. ParseBinaryStream reads them in the same order, so
        /// swapping these writes would swap which bank a parse treats as the source.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
				this.sourceBank.ToBinaryStream(writer);
                
                this.destinationBank.ToBinaryStream(writer);
            }
            catch (System.Exception exc)
            {
				throw;
			}
		}
        
        /// <summary>
        /// The count argument is unused; each UnPack consumes one TU8.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
				Brimeto.Types.Globals.UnPack<Brimeto.Types.TU8>(reader, out this.sourceBank);
                
                // Read only after sourceBank; a failure here leaves sourceBank already replaced.
                Brimeto.Types.Globals.UnPack<Brimeto.Types.TU8>(reader, out this.destinationBank);

                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception exc)
            {
                // Failed is set before rethrowing, so a request with only one bank read is never
                // left marked Complete.
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }           
        }
		#endregion
        #region Operators
        #endregion

    }

}
