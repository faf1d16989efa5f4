using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Serial
{
	/// <summary>
	/// This request opens the specified serial port. The port is opened for reading and writing, and
	/// is limited to a single owner at a time. Once open, any attempt to open the same port, or to 
	/// execute the Close() function with the port number of the opened port will fail. 
	/// 
	/// If the request to open the serial port succeeds, the port will start accepting serial reads,
	/// and data received on the port will be delivered to all clients that have registered 
	/// for it via the DataOut() Event.
	/// 
	/// Attempts to write binary data using the Write function will succeed only if this execution 
	/// of the Open request successfully opened the port.
	/// </summary>
	[Request]
   	internal class Open_Request : DeviceRequest<Open_Request>
   	{
		private TU8 _port;
		private TU16 _maxDataSize;

		/// <summary>
		/// Ordered index identifier of the functionality. This is sent to the server to 
		/// identify the desired functionality.
		/// </summary>
        public const Byte Id = 1;
		
		/// <summary>
		/// Attributes of the Serial. Functionality 'Open_Request'
		/// </summary>
		public Open_Request()
		{
			Port = new TU8();
			MaxDataSize = new TU16();
						
		}
		
		/// <summary>
		/// The arguments are stored as given and not copied.
		/// </summary>
		public Open_Request(TU8 port , TU16 maxDataSize)		
		{
		
			Port = port;
			// MaxDataSize is a soft limit, and a DataOut event may carry more bytes than this
			// value.
			MaxDataSize = maxDataSize;
			
		}
		
		
		
		/// <summary>
		/// Ordinal (zero based) port number to be opened  
		/// </summary>
		public TU8 Port { get { return _port; } set { _port = value; } }
		
		/// <summary>
		/// Maximum size (in bytes) of data received by the client during each DataOut Event  
		/// Please note that more data than MaxDataSize might be returned if more data is 
		/// available on the port than can be accommodated in a single transfer.  Clients 
		/// need to be able to deal with more data than this value.  
		/// </summary>
		public TU16 MaxDataSize { get { return _maxDataSize; } set { _maxDataSize = value; } }
		
		[System.ComponentModel.DefaultValue(false)]
	    public override bool IsInternal
	    {
	    	get
	    	{
	    		return false;
	    	}
	    }

	   
		/// <summary>
		/// Must equal the Id constant; the Open response uses the same number so that the two can
		/// be paired.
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
		/// The default timeout is 2, the same as Close and the Close response, in whatever units
		/// the base class applies.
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
	             // Port goes first and then MaxDataSize; the receiving side expects exactly this
	             // order.
	             _port.ToBinaryStream(writer);
	             _maxDataSize.ToBinaryStream(writer);
  			}catch{
  				throw;
  			}
		}


	}
}
