using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Serial
{
	/// <summary>
	/// This response is emitted by the supervisor when a port has been successfully opened 
	/// using the  Open() function, or to send a reason failure message when a port could not 
	/// be successfully opened for reading and writing. A closed port will not receive any data.
	/// </summary>
	[Response]
	internal class Open_Response : DeviceResponse<Open_Response>
	{			
		/// <summary>
		/// Ordinal (unique) index identifier of the functionality. This is sent to the server to 
		/// identify the desired functionality.
		/// </summary>
        public const Byte Id = 1; 
        
        /// <summary>
		/// Attributes of the Serial. Functionality 'Open_Response'
		/// </summary>
        public Open_Response()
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
		/// Pairs with Open_Request through the shared Id 1 on interface 23.
		/// </summary>
		public override byte Func_Id 
		{
        	get 
        	{
        		 return 1; 
        	}
		}
		
		public override string Func_Name 
		{
        	get 
        	{
        		 return "Open"; 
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
		/// Matches the request timeout of 2.
		/// </summary>
		public override TU16 DefaultTimeOut 
		{
        	get 
        	{
        		 return (TU16)(ushort)2; 
        	}
		}
		
		/// <summary>
		/// The response carries no payload, so nothing is written and ParseBinaryStream reads
		/// nothing.
		/// </summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer)
		{
			
        }
        
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
          	 try
	         {
			// Parsing only sets the status. No bytes are consumed, and the try block cannot throw
			// as written.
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
