using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.Variables;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// This function will verify that a generic variable passed is an exact match (type and 
    /// value) for the current variable configuration in the device.  A full variable 
    /// configuration matching@ ​function could be implemented by a device with a 
    /// configuration@ ​data sync variable (generic variable streamed at variable) that 
    /// includes the variables desired to be stored. The function result could be used by 
    /// the caller to determine action.
    /// </summary>
    [Request]
    internal class VerifyConfiguration_Request : DeviceRequest<VerifyConfiguration_Request> 
    {
        /// <summary>Function Id</summary>
        public const byte Id = 53;
        
        /// <summary>The generic variable containing the configuration to be checked.  
        /// Variables tagged as read only are not verified.</summary>
        private TVariable _Configuration;
        
  
        /// <summary>Default Constructor </summary>
        public VerifyConfiguration_Request()
        {
            // A fresh TVariable keeps ToBinaryStream from writing a null configuration when none
            // was supplied.
            _Configuration = new TVariable();
        }
    
        /// <summary>Constructor that initializes all fields. </summary>
		/// <param name="configuration">The generic variable containing the configuration to be 
		/// checked.  Variables tagged as read only are not verified. </param>
        public VerifyConfiguration_Request(
            TVariable configuration)
        {
            // The configuration is kept by reference as given; changes to it made after this call
            // are what get sent.
            _Configuration = configuration;
        }
  
        /// <summary>The generic variable containing the configuration to be checked.  
        /// Variables tagged as read only are not verified.</summary>
        public TVariable Configuration
        {
            get
            {
                return _Configuration;
            }
            set
            {
                _Configuration = value;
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
            // Id 53 is shared with VerifyConfiguration_Response so the result can be paired with
            // this request.
            get { return Id; }
        }
  
        /// <summary>Gets the function name.  </summary>
        public override string Func_Name
        {
            get { return "VerifyConfiguration"; }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                // Same value as every other message in these files.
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
                // The whole generic variable is written as one field in TVariable's own format;
                // skipping read-only entries happens on the device, not here.
                _Configuration.ToBinaryStream(writer);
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
                // Replaces the configuration with what is read, so a parsed request holds only the
                // streamed variable.
                Globals.UnPack(reader, out _Configuration);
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
    /// The response for <see cref="VerifyConfiguration_Request" /> function.
    /// </summary>
    [Response]
    internal class VerifyConfiguration_Response : DeviceResponse<VerifyConfiguration_Response>
    {
        /// <summary>Function Id</summary>
        public const byte Id = 53;
        
        /// <summary>True if all tested variables (variables that are not read only) stored in 
        /// the device match recent@ ​known values.  False if one variable does not match or 
        /// an error occurs. </summary>
        private TBool _Result;
        
  
        /// <summary>Default Constructor </summary>
        public VerifyConfiguration_Response()
        {
            // A fresh TBool means a reply that was never parsed still serializes a value.
            _Result = new TBool();
        }
    
        /// <summary>Constructor that initializes all fields. </summary>
		/// <param name="result">True if all tested variables (variables that are not read only) 
		/// stored in the device match recent@ ​known values.  False if one variable does not 
		/// match or an error occurs. </param>
        public VerifyConfiguration_Response(
            TBool result)
        {
            // The result is stored as given without a null check.
            _Result = result;
        }
  
        /// <summary>True if all tested variables (variables that are not read only) stored in 
        /// the device match recent@ ​known values.  False if one variable does not match or 
        /// an error occurs. </summary>
        public TBool Result
        {
            get
            {
                return _Result;
            }
            set
            {
                _Result = value;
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
            // Same id as the request, used to pair the result with it.
            get { return Id; }
        }
  
        /// <summary>Gets the function name.  </summary>
        public override string Func_Name
        {
            get { return "VerifyConfiguration"; }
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
                // The reply payload is the single boolean result.
                _Result.ToBinaryStream(writer);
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
                // Reads the one boolean that ToBinaryStream writes.
                Globals.UnPack(reader, out _Result);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is recorded so a caller does not trust a result that was never read.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
