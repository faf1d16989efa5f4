using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.OneWireManagement
{
	/// <summary>
	/// This request clears the 1W device cache.  The 1W device cache accumulates information returned
	/// from ReadOne commands.
	/// </summary>
	[Request]
   	internal class ClearOneWireCache_Request : DeviceRequest<ClearOneWireCache_Request>
   	{
		/// <summary>
		/// Ordered index identifier of the functionality. This is sent to the server to 
		/// identify the desired functionality.
		/// </summary>
        public const Byte Id = 1;
		
		/// <summary>
		/// Attributes of the OneWireManagement. Functionality 'ClearOneWireCache_Request'
		/// </summary>
		public ClearOneWireCache_Request()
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
		/// Id 1 on interface 24 is separate from Open's Id 1 on interface 23.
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
		
		/// <summary>
		/// Interface 24 groups the one-wire cache messages, while the serial messages use 23.
		/// </summary>
		public override byte Func_InterfaceId 
		{
        	get 
        	{
        		 return 24; 
        	}
		}

		/// <summary>
		/// The default timeout is 3, longer than the serial messages' 2.
		/// </summary>
		public override TU16 DefaultTimeOut 
		{
        	get 
        	{
        		 return (TU16)(ushort)3; 
        	}
		}
		
		/// <summary>
		/// This request carries no payload.
		/// </summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {

		}


     	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
     	{
         	 try
             {
    			// Parsing only sets the status and consumes no bytes.
    			Parsed = Brimeto.Types.ParsedStatus.Complete;
    		}
             catch
             {
    			Parsed = Brimeto.Types.ParsedStatus.Failed;
    			throw ;
             }
		}
	}
}
