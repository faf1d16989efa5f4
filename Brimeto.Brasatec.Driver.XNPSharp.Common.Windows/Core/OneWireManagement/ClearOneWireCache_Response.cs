using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.OneWireManagement
{
	/// <summary>
	/// This response indicates that the 1W device cache has been cleared.  The 1W device
	/// cache accumulates information returned from ReadOne commands.
	/// </summary>
	[Response]
	internal class ClearOneWireCache_Response : DeviceResponse<ClearOneWireCache_Response>
	{			
		/// <summary>
		/// Ordinal (unique) index identifier of the functionality. This is sent to the server to 
		/// identify the desired functionality.
		/// </summary>
        public const Byte Id = 1; 
        
        /// <summary>
		/// Attributes of the OneWireManagement. Functionality 'ClearOneWireCache_Response'
		/// </summary>
        public ClearOneWireCache_Response()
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
		/// Pairs with the clear request through Id 1 on interface 24.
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
        		 return "ClearOneWireCache"; 
        	}
		}
		
		public override byte Func_InterfaceId 
		{
        	get 
        	{
        		 return 24; 
        	}
		}

		/// <summary>
		/// Matches the clear request timeout of 3.
		/// </summary>
		public override TU16 DefaultTimeOut 
		{
        	get 
        	{
        		 return (TU16)(ushort)3; 
        	}
		}
		
		/// <summary>
		/// The response carries no payload.
		/// </summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer)
		{
			
        }
        
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
          	 try
	         {
			// Only the status is set and no bytes are read.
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
