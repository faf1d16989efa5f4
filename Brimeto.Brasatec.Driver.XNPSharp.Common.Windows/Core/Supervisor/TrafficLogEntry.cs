/*
 * Groups a device's type, address and serial number with a TraceStream value under its own type
 * id. A new instance starts with default TU8, TU16 and TU32 values and TraceStream.None. Equality
 * compares all four fields, and the == and != operators go through it.
 */
using Brimeto.Types.Devices;
namespace Brimeto.Core.Supervisor
{
    using System;
    using Brimeto.Types;
    using Brimeto.Core.CommonTypes;
    using Brimeto.Core.XnpProtocol;


    [Brimeto.Types.Data]
    class TrafficLogEntry:DeviceValueType
        {
        TU8 _deviceType;
        TU16 _deviceAddress;
        TU32 _deviceSerial;
        TraceStream _trafficLogStream;

        
        public const ushort TypeId = 16022;
        
         public TrafficLogEntry()
        {
            _deviceType = new TU8();
            _deviceAddress = new TU16();
            _deviceSerial = new TU32();
            // TraceStream.None is the starting value here rather than a newly constructed object,
            // unlike the three numeric fields above.
            _trafficLogStream = TraceStream.None;
        
        }
        
         public TrafficLogEntry(TU8 deviceType, TU16 deviceAddress, TU32 deviceSerial, TraceStream trafficLogStream)
        {
            _deviceType = deviceType;
            _deviceAddress = deviceAddress;
            _deviceSerial = deviceSerial;
            _trafficLogStream = trafficLogStream;
        
        }

        public TU8 DeviceType
        {
            get{ return _deviceType; }
            set{ _deviceType = value; }
        }
        public TU16 DeviceAddress
        {
            get{ return _deviceAddress; }
            set{ _deviceAddress = value; }
        }
        public TU32 DeviceSerial
        {
            get{ return _deviceSerial; }
            set{ _deviceSerial = value; }
        }
        public TraceStream TrafficLogStream
        {
            get{ return _trafficLogStream; }
            set{ _trafficLogStream = value; }
        }


      public override ushort Type_Id
        { get { return TypeId; } }



        
        /// <summary>
        /// Returning a constant means every instance shares one hash, which never contradicts the
        /// four-field Equals.
        /// </summary>
        public  override int GetHashCode()
        { return 0; }
        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            // A non-null argument of another type is passed to the base Equals; only an exact
            // TrafficLogEntry is compared field by field.
            if (obj.GetType() != typeof(TrafficLogEntry)) return base.Equals(obj);
            
            var o = (TrafficLogEntry)obj;
            if (!_deviceType.Equals(o._deviceType)) return false;
            if (!_deviceAddress.Equals(o._deviceAddress)) return false;
            if (!_deviceSerial.Equals(o._deviceSerial)) return false;
            if (!_trafficLogStream.Equals(o._trafficLogStream)) return false;
            return true;
        }

        
        public static bool operator ==(TrafficLogEntry a, TrafficLogEntry b)
        { 
           // The null check on the left side avoids calling Equals on a null reference; a null
           // right side reaches Equals and yields false.
           return  (System.Object.ReferenceEquals(a, null)) ? (System.Object.ReferenceEquals(b, null)) : a.Equals(b);
        }
            
        

        public static bool operator !=(TrafficLogEntry a, TrafficLogEntry b)
        { 
          return  (!(a == b));
        }

    }

    
}
