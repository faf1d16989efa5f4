using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Core.CommonTypes;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// Returns the date and time that should be used for the next service.  
    /// </summary>
    [Request]
    internal class GetNextServiceDate_Request : DeviceRequest<GetNextServiceDate_Request> 
    {
        /// <summary>Function Id</summary>
        public const byte Id = 49;
  
        /// <summary>Default Constructor </summary>
        public GetNextServiceDate_Request() 
        {
        }
  
  
        /// <summary>
	    /// An internal message is not intended to be exposed to an Integrator and is for Manufacturing or service use only. It is subject to changes without notice.
	    /// True means this function is considered a manufacturing function and cannot be accessed by an integrator. It is possible to access the function in manufacturing mode or
	    /// service mode.
	    /// False means this function is an API call that can be used by both an integrator and in manufacturing includes being internal AND something that can be requested via the API
	    /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
  
        /// <summary>Gets the function id.  </summary>
        public override byte Func_Id
        {
            // Func_Id is the same constant as Id, and the response class carries the same value,
            // so a reply can be paired with this request by number; changing one side alone breaks
            // that pairing.
            get { return Id; }
        }
  
        /// <summary>Gets the function name.  </summary>
        public override string Func_Name
        {
            // This name is the same string the response returns, so request and response report
            // the same function name.
            get { return "GetNextServiceDate"; }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                // Every message and variable in these files answers 255 here, so this value is
                // shared across the group rather than chosen per function.
                return 255;
            }
        }

        /// <summary>Gets the default time out value</summary>
        public override TU16 DefaultTimeOut
        {
            // A timeout of zero is returned by every message in these files; what zero means to
            // the sender is decided by the base class, not here.
            get { return 0; }
        }
  
        /// <summary>Serializes the contents of this object to a binary stream.</summary>
        /// <param name="writer ">Binary stream to to write serialized object to. Method 
        /// does not close writer when complete.</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // The request carries no fields, so nothing is written and the payload is empty; the
            // catch only rethrows and adds no handling.
            try
            {
            }
            catch (Exception)
            {
                throw;
            }
        }
  
        /// <summary>Unserializes a stream and initializes this object.</summary>
        /// <param name="reader ">Binary stream to unserialize from. Method does 
        /// not close reader when complete.</param>
        /// <param name="count">The number of bytes available from this stream to 
        /// parse.</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // With no fields to read, parsing marks itself complete without touching the
                // reader, whatever count is passed.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Parsed is set to Failed before the rethrow so a caller that catches the
                // exception can still see the object was not filled.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// The response for <see cref="GetNextServiceDate_Request" /> function.
    /// </summary>
    [Response]
    internal class GetNextServiceDate_Response : DeviceResponse<GetNextServiceDate_Response>
    {
        /// <summary>Function Id</summary>
        public const byte Id = 49;
        
        /// <summary>The date and time of the next service.  Local or UTC date depending on 
        /// what was used to set the next service time.</summary>
        private TSyncTime _NextServiceDate;
        
  
        /// <summary>Default Constructor </summary>
        public GetNextServiceDate_Response()
        {
            // The default constructor starts from a fresh TSyncTime so ToBinaryStream never writes
            // from a null field when no date was supplied.
            _NextServiceDate = new TSyncTime();
        }
    
        /// <summary>Constructor that initializes all fields. </summary>
		/// <param name="nextServiceDate">The date and time of the next service.  Local or UTC 
		/// date depending on what was used to set the next service time. </param>
        public GetNextServiceDate_Response(
            TSyncTime nextServiceDate)
        {
            // The given TSyncTime is stored as is; passing null here leaves ToBinaryStream to fail
            // when it dereferences the field.
            _NextServiceDate = nextServiceDate;
        }
  
        /// <summary>The date and time of the next service.  Local or UTC date depending on 
        /// what was used to set the next service time.</summary>
        public TSyncTime NextServiceDate
        {
            get
            {
                return _NextServiceDate;
            }
            set
            {
                _NextServiceDate = value;
            }
        }
        /// <summary>
	    /// An internal message is not intended to be exposed to an Integrator and is for Manufacturing or service use only. It is subject to changes without notice.
	    /// True means this function is considered a manufacturing function and cannot be accessed by an integrator. It is possible to access the function in manufacturing mode or
	    /// service mode.
	    /// False means this function is an API call that can be used by both an integrator and in manufacturing includes being internal AND something that can be requested via the API
	    /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
  
        /// <summary>Gets the function id.  </summary>
        public override byte Func_Id
        {
            get { return Id; }
        }
  
        /// <summary>Gets the function name.  </summary>
        public override string Func_Name
        {
            get { return "GetNextServiceDate"; }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 255;
            }
        }

        /// <summary>Gets the default time out value</summary>
        public override TU16 DefaultTimeOut
        {
            get { return 0; }
        }
  
        /// <summary>Serializes the contents of this object to a binary stream.</summary>
        /// <param name="writer ">Binary stream to to write serialized object to. Method 
        /// does not close writer when complete.</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The wire payload is only the date, in the form TSyncTime writes itself, and
                // ParseBinaryStream must read back the same single field.
                _NextServiceDate.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }
  
        /// <summary>Unserializes a stream and initializes this object.</summary>
        /// <param name="reader ">Binary stream to unserialize from. Method does 
        /// not close reader when complete.</param>
        /// <param name="count">The number of bytes available from this stream to 
        /// parse.</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // UnPack replaces the field with what it reads, so any date set before parsing is
                // overwritten.
                Globals.UnPack(reader, out _NextServiceDate);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // A failed unpack leaves Parsed at Failed and the exception still propagates to
                // the caller.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    
    /// <summary>
    /// This function allows an updated or determined next service date to be set in a 
    /// device.  The date contained within the Last Service dated variable should be 
    /// checked. If the last service date has been updated, this function should be used 
    /// to insure service information is maintained.  An InstrumentInfo (2.1) object will 
    /// have a last service date that is the same value as this variable.
    /// </summary>
    [Request]
    internal class SetNextServiceDate_Request : DeviceRequest<SetNextServiceDate_Request> 
    {
        /// <summary>Function Id</summary>
        public const byte Id = 50;
        
        /// <summary>The date and time of the next service to be recorded.  Entering an invalid 
        /// date to clear the last service date is allowed. Dates later than December 31, 
        /// 2038 are not valid. Local or UTC date depending on what was used to set the next 
        /// service time. </summary>
        private TSyncTime _NextServiceDate;
        
  
        /// <summary>Default Constructor </summary>
        public SetNextServiceDate_Request()
        {
            // Starts with a fresh TSyncTime so that a request built without a date still
            // serializes a value rather than throwing.
            _NextServiceDate = new TSyncTime();
        }
    
        /// <summary>Constructor that initializes all fields. </summary>
		/// <param name="nextServiceDate">The date and time of the next service to be 
		/// recorded.  Entering an invalid date to clear the last service date is allowed. 
		/// Dates later than December 31, 2038 are not valid. Local or UTC date depending on 
		/// what was used to set the next service time. </param>
        public SetNextServiceDate_Request(
            TSyncTime nextServiceDate)
        {
            // The stored date is sent as given; this class does no check against the 2038 limit or
            // for an invalid date.
            _NextServiceDate = nextServiceDate;
        }
  
        /// <summary>The date and time of the next service to be recorded.  Entering an invalid 
        /// date to clear the last service date is allowed. Dates later than December 31, 
        /// 2038 are not valid. Local or UTC date depending on what was used to set the next 
        /// service time. </summary>
        public TSyncTime NextServiceDate
        {
            get
            {
                return _NextServiceDate;
            }
            set
            {
                _NextServiceDate = value;
            }
        }
        /// <summary>
	    /// An internal message is not intended to be exposed to an Integrator and is for Manufacturing or service use only. It is subject to changes without notice.
	    /// True means this function is considered a manufacturing function and cannot be accessed by an integrator. It is possible to access the function in manufacturing mode or
	    /// service mode.
	    /// False means this function is an API call that can be used by both an integrator and in manufacturing includes being internal AND something that can be requested via the API
	    /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
  
        /// <summary>Gets the function id.  </summary>
        public override byte Func_Id
        {
            get { return Id; }
        }
  
        /// <summary>Gets the function name.  </summary>
        public override string Func_Name
        {
            get { return "SetNextServiceDate"; }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 255;
            }
        }

        /// <summary>Gets the default time out value</summary>
        public override TU16 DefaultTimeOut
        {
            get { return 0; }
        }
  
        /// <summary>Serializes the contents of this object to a binary stream.</summary>
        /// <param name="writer ">Binary stream to to write serialized object to. Method 
        /// does not close writer when complete.</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The request payload is just the date, written by TSyncTime itself, matching the
                // single UnPack in ParseBinaryStream.
                _NextServiceDate.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }
  
        /// <summary>Unserializes a stream and initializes this object.</summary>
        /// <param name="reader ">Binary stream to unserialize from. Method does 
        /// not close reader when complete.</param>
        /// <param name="count">The number of bytes available from this stream to 
        /// parse.</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reading back uses the same field so a serialized request round-trips to an equal
                // date.
                Globals.UnPack(reader, out _NextServiceDate);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Marks the request as not parsed before passing the error on.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// The response for <see cref="SetNextServiceDate_Request" /> function.
    /// </summary>
    [Response]
    internal class SetNextServiceDate_Response : DeviceResponse<SetNextServiceDate_Response>
    {
        /// <summary>Function Id</summary>
        public const byte Id = 50;
        
  
        /// <summary>Default Constructor </summary>
        public SetNextServiceDate_Response()
        {
        }
  
        /// <summary>
	    /// An internal message is not intended to be exposed to an Integrator and is for Manufacturing or service use only. It is subject to changes without notice.
	    /// True means this function is considered a manufacturing function and cannot be accessed by an integrator. It is possible to access the function in manufacturing mode or
	    /// service mode.
	    /// False means this function is an API call that can be used by both an integrator and in manufacturing includes being internal AND something that can be requested via the API
	    /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
  
        /// <summary>Gets the function id.  </summary>
        public override byte Func_Id
        {
            // Same id as SetNextServiceDate_Request, which is how the acknowledgement is matched
            // to it.
            get { return Id; }
        }
  
        /// <summary>Gets the function name.  </summary>
        public override string Func_Name
        {
            get { return "SetNextServiceDate"; }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 255;
            }
        }

        /// <summary>Gets the default time out value</summary>
        public override TU16 DefaultTimeOut
        {
            get { return 0; }
        }
  
        /// <summary>Serializes the contents of this object to a binary stream.</summary>
        /// <param name="writer ">Binary stream to to write serialized object to. Method 
        /// does not close writer when complete.</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // The acknowledgement has no fields, so an empty payload is written.
            try
            {
            }
            catch (Exception)
            {
                throw;
            }
        }
  
        /// <summary>Unserializes a stream and initializes this object.</summary>
        /// <param name="reader ">Binary stream to unserialize from. Method does 
        /// not close reader when complete.</param>
        /// <param name="count">The number of bytes available from this stream to 
        /// parse.</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Nothing is read from the reply body; a completed parse only means the reply
                // arrived.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is recorded before the rethrow so the state is visible to whoever catches
                // it.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
