using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.OneWireManagement
{
	/// <summary>
	/// This response conveys the contents of the 1W device cache.  The 1W device
	/// cache accumulates information returned from ReadOne commands.
	/// </summary>
	[Response]
	internal class ReadOneWireCache_Response : DeviceResponse<ReadOneWireCache_Response>
	{			
		private TArray<OneWireCacheData> _cacheData;
		private TArray<TU64> _missingDevices;

		/// <summary>
		/// Ordinal (unique) index identifier of the functionality. This is sent to the server to 
		/// identify the desired functionality.
		/// </summary>
        public const Byte Id = 2;  
        
        /// <summary>
		/// Attributes of the OneWireManagement. Functionality 'ReadOneWireCache_Response'
		/// </summary>
        public ReadOneWireCache_Response()
		{
			_cacheData = new TArray<OneWireCacheData>();
			_missingDevices = new TArray<TU64>();			
		}
		
		public ReadOneWireCache_Response(TArray<OneWireCacheData> cacheData , TArray<TU64> missingDevices)		
		{
		
			// The arrays are stored as given and not copied.
			_cacheData = cacheData;
			_missingDevices = missingDevices;
			
		}
		
		/// <summary>
		/// Array of cache information that accumulated from ReadOne commands since the last
		/// time the cache was cleared.
		/// </summary>
		public OneWireCacheData[] CacheData { get { return (OneWireCacheData[])_cacheData; } set { _cacheData = (TArray<OneWireCacheData>)value; } }
		/// <summary>
		/// Array of devices that were commanded to be read from the cache, but had not yet
		/// been read.
		/// </summary>
		public TU64[] MissingDevices { get { return (TU64[])_missingDevices; } set { _missingDevices = (TArray<TU64>)value; } }
		
		[System.ComponentModel.DefaultValue(false)]
	    public override bool IsInternal
	    {
	    	get
	    	{
	    		return false;
	    	}
	    }
	    
	    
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
		/// Matches the read request timeout of 0.
		/// </summary>
		public override TU16 DefaultTimeOut 
		{
        	get 
        	{
        		 return (TU16)(ushort)0; 
        	}
		}
		
		public override void ToBinaryStream(System.IO.BinaryWriter writer)
		{
			
  			try{
        	 	// Cache data is written before missing devices, and ParseBinaryStream reads in the
        	 	// same order.
        	 	_cacheData.ToBinaryStream(writer);
         		_missingDevices.ToBinaryStream(writer);
  			}catch{
  				throw;
  			}
        }
        
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
          	 try
	         {
			// Both arrays are unpacked in the order they were written; count is ignored. A failure
			// leaves whatever was already unpacked in place.
			Globals.UnPack(reader, out _cacheData);			Globals.UnPack(reader, out _missingDevices);			Parsed = Brimeto.Types.ParsedStatus.Complete;
    		}
            catch
            {
            	// Parsed is marked Failed before the exception is rethrown.
            	Parsed = Brimeto.Types.ParsedStatus.Failed;
            	throw;
            }
		}
	}
}
