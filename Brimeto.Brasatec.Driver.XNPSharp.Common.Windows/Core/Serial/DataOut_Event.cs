using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Serial
{
	/// <summary>
	/// This event is generated when data has been received on the specified serial port. 
	/// </summary>
	[DeviceEvent]
 	internal class DataOut_Event : DeviceEventFromServer<DataOut_Event>
	{
		private TU8 _port;
		private TU16 _sequenceNumber;
		private TBlob _data;

		/// <summary>
		/// Ordinal (unique) identifier of the event. This is sent to the server to 
		/// identify this Event.
		/// </summary>
        public const Byte Id = 102;
		
        /// <summary> 
        /// Attributes of the Serial. Functionality 'DataOut_Event'
        /// </summary>
		public DataOut_Event()
		{
			Port = new TU8();
			SequenceNumber = new TU16();
			Data = new TBlob();
						
		}
		
		public DataOut_Event(TU8 port , TU16 sequenceNumber , TBlob data)
		{
		
			Port = port;
			SequenceNumber = sequenceNumber;
			Data = data;
			
		}
		
		
		
		/// <summary>
		/// The port number  
		/// </summary>
		public TU8 Port { get { return _port; } set { _port = value; } }
		
		/// <summary>
		/// The sequence number  
		/// </summary>
		public TU16 SequenceNumber { get { return _sequenceNumber; } set { _sequenceNumber = value; } }
		
		/// <summary>
		/// The binary block of data  
		/// </summary>
		public TBlob Data { get { return _data; } set { _data = value; } }
		
		 
		/// <summary>
		/// Must match the Id constant and stay unique among the events of interface 23.
		/// </summary>
		public override byte Func_Id 
		{
        	get 
        	{
        		 return 102; 
        	}
		}
		
		[System.ComponentModel.DefaultValue(false)]
	    public override bool IsInternal
	    {
	    	get
	    	{
	    		return false;
	    	}
	    }

	   

		public override string Func_Name 
		{
        	get 
        	{
        		 return "DataOut"; 
        	}
		}
		
		/// <summary>
		/// Interface 23 groups the serial messages; together with Func_Id it identifies this
		/// message.
		/// </summary>
		public override byte Func_InterfaceId 
		{
        	get 
        	{
        		 return 23; 
        	}
		}
		
		public override void ToBinaryStream(System.IO.BinaryWriter writer)
		{

           	 try
           	 {
	             // Fields are written as port, then sequence number, then data; ParseBinaryStream
	             // reads them back in this order, so the two methods must change together.
	             _port.ToBinaryStream(writer);
	             _sequenceNumber.ToBinaryStream(writer);
	             _data.ToBinaryStream(writer);
            }  			
            catch
            {
            	throw;
            }
		}
		
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
		    try{
		    		// Unpacks in the same order ToBinaryStream writes. The count argument is not
		    		// used, so the reader advances only by what the three values consume.
		    		Globals.UnPack(reader, out _port);
					Globals.UnPack(reader, out _sequenceNumber);
					Globals.UnPack(reader, out _data);
					Parsed = Brimeto.Types.ParsedStatus.Complete;
		    }
		    catch(Exception)
		    {
				// Parsed is marked Failed before the exception is rethrown, so callers can tell a
				// partial read from a complete one.
				Parsed = Brimeto.Types.ParsedStatus.Failed;
				throw ;
			}
		    
		}
	}
}
