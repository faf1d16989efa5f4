using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Serial
{
	/// <summary>
	/// This response is emitted by the supervisor when a port has been successfully closed 
	/// using the  Close() function, or to send a reason failure message when a port could not be 
	/// successfully closed. A closed port will not receive any data.
	/// </summary>
	[Response]
	internal class Close_Response : DeviceResponse<Close_Response>
	{			
		/// <summary>
		/// Ordinal (unique) index identifier of the functionality. This is sent to the server to 
		/// identify the desired functionality.
		/// </summary>
        public const Byte Id = 2;  
        
        /// <summary>
		/// Attributes of the Serial. Functionality 'Close_Response'
		/// </summary>
        public Close_Response()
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
	    
	    
		/// <summary>
		/// Pairs with Close_Request through the shared Id 2 on interface 23.
		/// </summary>
		public override byte Func_Id 
		{
        	get 
        	{
        		 return 2; 
        	}
		}
		
		public override string Func_Name 
		{
        	get 
        	{
        		 return "Close"; 
        	}
		}
		
		public override byte Func_InterfaceId 
		{
        	get 
        	{
        		 return 23; 
        	}
		}

		/// <summary>
		/// Matches the Close request timeout of 2.
		/// </summary>
		public override TU16 DefaultTimeOut 
		{
        	get 
        	{
        		 return (TU16)(ushort)2; 
        	}
		}
		
		/// <summary>
		/// No payload is written, and ParseBinaryStream reads none.
		/// </summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer)
		{
			
        }
        
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
          	 try
	         {
			// Only the status is set and no bytes are read from the stream.
			Parsed = Brimeto.Types.ParsedStatus.Complete;
    		}
            catch
            {
            	Parsed = Brimeto.Types.ParsedStatus.Failed;
            	throw;
            }
		}
	}
}
