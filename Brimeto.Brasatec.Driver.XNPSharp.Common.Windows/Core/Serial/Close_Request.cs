using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Serial
{
	/// <summary>
	/// This request closes the specified serial port. If successful, data received 
	/// on the port will no longer be delivered to clients via the DataOut() Event, 
	/// and calls to the Write() function with the specified port number will fail.
	/// </summary>
	[Request]
   	internal class Close_Request : DeviceRequest<Close_Request>
   	{
		private TU8 _port;

		/// <summary>
		/// Ordered index identifier of the functionality. This is sent to the server to 
		/// identify the desired functionality.
		/// </summary>
        public const Byte Id = 2;
		/// <summary>
		/// Attributes of the Serial. Functionality 'Close_Request'
		/// </summary>
		public Close_Request()
		{
			Port = new TU8();
						
		}
		
		public Close_Request(TU8 port)		
		{
		
			Port = port;
			
		}
		
		
		
		/// <summary>
		/// Ordinal (zero based) port number to be closed  
		/// </summary>
		public TU8 Port { get { return _port; } set { _port = value; } }
		
		[System.ComponentModel.DefaultValue(false)]
	    public override bool IsInternal
	    {
	    	get
	    	{
	    		return false;
	    	}
	    }

	    
		/// <summary>
		/// Id 2 on interface 23 must not collide with Open's Id 1.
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
		/// Same default timeout as Open, 2.
		/// </summary>
		public override TU16 DefaultTimeOut 
		{
        	get 
        	{
        		 return (TU16)(ushort)2; 
        	}
		}
		
		public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {

           	 try
           	 {
	             // Only the port is written, so the payload is a single TU8.
	             _port.ToBinaryStream(writer);
             }  			
            catch
            {
            	throw;
            }	
		}
		
     	public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
         	 try
             {
			// Reads back the single port written by ToBinaryStream; count is ignored.
			Globals.UnPack(reader, out _port);			Parsed = Brimeto.Types.ParsedStatus.Complete;
    		}
            catch(Exception)
            {
				// Parsed is set to Failed before the exception is rethrown.
				Parsed = Brimeto.Types.ParsedStatus.Failed;
				throw ;
            }
		}
	}
}
