using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.OneWireManagement
{
	/// <summary>
	/// This function retrieves the 1W device cache.  The 1W device cache accumulates
	/// information returned from ReadOne commands.
	/// </summary>
	[Request]
   	internal class ReadOneWireCache_Request : DeviceRequest<ReadOneWireCache_Request>
   	{
		/// <summary>
		/// Ordered index identifier of the functionality. This is sent to the server to 
		/// identify the desired functionality.
		/// </summary>
        public const Byte Id = 2;
		
		/// <summary>
		/// Attributes of the OneWireManagement. Functionality 'ReadOneWireCache_Request'
		/// </summary>
		public ReadOneWireCache_Request()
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
		/// Id 2 on interface 24 must differ from the clear Id 1.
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
        		 return "ReadOneWireCache"; 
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
		/// The timeout is 0, unlike the other messages; what 0 means is left to the base class.
		/// </summary>
		public override TU16 DefaultTimeOut 
		{
        	get 
        	{
        		 return (TU16)(ushort)0; 
        	}
		}
		
		/// <summary>
		/// The request carries no payload.
		/// </summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {

		}


     	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
     	{
         	 try
             {
    			// Only the status is set and no bytes are consumed.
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
