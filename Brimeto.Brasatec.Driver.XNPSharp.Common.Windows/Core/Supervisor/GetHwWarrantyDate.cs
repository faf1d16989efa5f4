using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Core.CommonTypes;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// Gets the warranty date.  This is based on the serial number. If the warranty is for 
    /// parts and labor, this date and the warranty date should be the same. 
    /// </summary>
    [Request]
    internal class GetHwWarrantyDate_Request : DeviceRequest<GetHwWarrantyDate_Request> 
    {
        /// <summary>Function Id</summary>
        public const byte Id = 51;
  
        /// <summary>Default Constructor </summary>
        public GetHwWarrantyDate_Request() 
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
            // Shares the id 51 with GetHwWarrantyDate_Response so the reply can be matched to this
            // request.
            get { return Id; }
        }
  
        /// <summary>Gets the function name.  </summary>
        public override string Func_Name
        {
            // The name string matches the response class exactly.
            get { return "GetHwWarrantyDate"; }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                // Same value as every other message and variable in these files.
                return 255;
            }
        }

        /// <summary>Gets the default time out value</summary>
        public override TU16 DefaultTimeOut
        {
            // Zero timeout, as for every message in these files; its meaning is left to the base
            // class.
            get { return 0; }
        }
  
        /// <summary>Serializes the contents of this object to a binary stream.</summary>
        /// <param name="writer ">Binary stream to to write serialized object to. Method 
        /// does not close writer when complete.</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // The request has no fields, so the payload written is empty.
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
                // No fields to read, so parsing completes at once regardless of count.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Sets Failed before the rethrow so the object does not claim to be parsed.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// The response for <see cref="GetHwWarrantyDate_Request" /> function.
    /// </summary>
    [Response]
    internal class GetHwWarrantyDate_Response : DeviceResponse<GetHwWarrantyDate_Response>
    {
        /// <summary>Function Id</summary>
        public const byte Id = 51;
        
        /// <summary>The date of the warranty.  Local or UTC date depending on what was used 
        /// to set the hardware warranty date.  Invalid time would indicate that there is no 
        /// hardware warranty.</summary>
        private TSyncTime _HwWarrantyDate;
        
  
        /// <summary>Default Constructor </summary>
        public GetHwWarrantyDate_Response()
        {
            // A fresh TSyncTime keeps ToBinaryStream from writing a null field when no date was
            // given.
            _HwWarrantyDate = new TSyncTime();
        }
    
        /// <summary>Constructor that initializes all fields. </summary>
		/// <param name="hwWarrantyDate">The date of the warranty.  Local or UTC date depending 
		/// on what was used to set the hardware warranty date.  Invalid time would indicate 
		/// that there is no hardware warranty. </param>
        public GetHwWarrantyDate_Response(
            TSyncTime hwWarrantyDate)
        {
            // Stored as given with no check; an invalid time here is how the reply says there is
            // no hardware warranty.
            _HwWarrantyDate = hwWarrantyDate;
        }
  
        /// <summary>The date of the warranty.  Local or UTC date depending on what was used 
        /// to set the hardware warranty date.  Invalid time would indicate that there is no 
        /// hardware warranty.</summary>
        public TSyncTime HwWarrantyDate
        {
            get
            {
                return _HwWarrantyDate;
            }
            set
            {
                _HwWarrantyDate = value;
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
            get { return "GetHwWarrantyDate"; }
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
                // The reply payload is the single warranty date, in TSyncTime's own format.
                _HwWarrantyDate.ToBinaryStream(writer);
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
                // Replaces the field with the date read from the stream, discarding any earlier
                // value.
                Globals.UnPack(reader, out _HwWarrantyDate);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is recorded before the exception is passed on.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
    
    /// <summary>
    /// Sets the hardware warranty date.  This is based on the serial number. If the 
    /// warranty is for parts and labor, this date and the warranty date should be the 
    /// same. An example of when to use this function is after performing a warranty 
    /// repair. 
    /// </summary>
    [Request]
    internal class SetHwWarrantyDate_Request : DeviceRequest<SetHwWarrantyDate_Request> 
    {
        /// <summary>Function Id</summary>
        public const byte Id = 52;
        
        /// <summary>The date of the new warranty.  Local or UTC date depending on what was used 
        /// to set the hardware warranty date.  Invalid time will clear the hardware 
        /// warranty.</summary>
        private TSyncTime _HwWarrantyDate;
        
  
        /// <summary>Default Constructor </summary>
        public SetHwWarrantyDate_Request()
        {
            // Starts from a fresh TSyncTime so an unset request still serializes; whether that
            // default counts as an invalid time, which clears the warranty, is decided by
            // TSyncTime.
            _HwWarrantyDate = new TSyncTime();
        }
    
        /// <summary>Constructor that initializes all fields. </summary>
		/// <param name="hwWarrantyDate">The date of the new warranty.  Local or UTC date 
		/// depending on what was used to set the hardware warranty date.  Invalid time will 
		/// clear the hardware warranty. </param>
        public SetHwWarrantyDate_Request(
            TSyncTime hwWarrantyDate)
        {
            // The date is sent unchanged; an invalid time is passed through on purpose to clear
            // the warranty.
            _HwWarrantyDate = hwWarrantyDate;
        }
  
        /// <summary>The date of the new warranty.  Local or UTC date depending on what was 
        /// used to set the hardware warranty date.  Invalid time will clear the hardware 
        /// warranty.</summary>
        public TSyncTime HwWarrantyDate
        {
            get
            {
                return _HwWarrantyDate;
            }
            set
            {
                _HwWarrantyDate = value;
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
            get { return "SetHwWarrantyDate"; }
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
                // The payload is just the date, read back by the single UnPack below.
                _HwWarrantyDate.ToBinaryStream(writer);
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
                // Reads the same single field that ToBinaryStream writes, so the two must change
                // together.
                Globals.UnPack(reader, out _HwWarrantyDate);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Marks the request as not parsed before the rethrow.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// The response for <see cref="SetHwWarrantyDate_Request" /> function.
    /// </summary>
    [Response]
    internal class SetHwWarrantyDate_Response : DeviceResponse<SetHwWarrantyDate_Response>
    {
        /// <summary>Function Id</summary>
        public const byte Id = 52;
        
  
        /// <summary>Default Constructor </summary>
        public SetHwWarrantyDate_Response()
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
            // Id 52 ties this empty acknowledgement to SetHwWarrantyDate_Request.
            get { return Id; }
        }
  
        /// <summary>Gets the function name.  </summary>
        public override string Func_Name
        {
            get { return "SetHwWarrantyDate"; }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                // Same value as every other message here.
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
            // The acknowledgement carries no data, so nothing is written.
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
                // The reply has no body to read, so parsing completes immediately.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is set before the error propagates.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
