/*
 * Holds one traffic log record whose sender is a ClientInfo and whose receiver is a DeviceInfo,
 * together with an XNP header, an FI header and a message blob. The parameterless constructor
 * gives every field a fresh default instance, so Equals and ToBinaryStream can call into each
 * field on a newly built record. Equality compares the five fields one by one, and ToBinaryStream
 * writes them in declaration order, which sets the byte layout of the record.
 */
using Brimeto.Types.Devices;
namespace Brimeto.Core.Supervisor
{
    using System;
    using System.Linq;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Core.CommonTypes;
    using Brimeto.Core.XnpProtocol;


    [Brimeto.Types.Data]
    class TrafficLogClient:DeviceValueType
        {
        ClientInfo _from;
        DeviceInfo _to;
        XnpHeader _xnpHead;
        FiHeader _fiHead;
        TBlob _message;

        
        /// <summary>
        /// Identifier reported through Type_Id; TrafficLogDevice and TrafficLogEntry each use a
        /// different value.
        /// </summary>
        public const ushort TypeId = 21633;
        
         public TrafficLogClient()
        {
            _from = new ClientInfo();
            _to = new DeviceInfo();
            _xnpHead = new XnpHeader();
            _fiHead = new FiHeader();
            _message = new TBlob();
        
        }
        
         public TrafficLogClient(ClientInfo from, DeviceInfo to, XnpHeader xnpHead, FiHeader fiHead, TBlob message)
        {
            _from = from;
            _to = to;
            _xnpHead = xnpHead;
            _fiHead = fiHead;
            _message = message;
        
        }

        public ClientInfo From
        {
            get{ return _from; }
            set{ _from = value; }
        }
        public DeviceInfo To
        {
            get{ return _to; }
            set{ _to = value; }
        }
        public XnpHeader XnpHead
        {
            get{ return _xnpHead; }
            set{ _xnpHead = value; }
        }
        public FiHeader FiHead
        {
            get{ return _fiHead; }
            set{ _fiHead = value; }
        }
        public TBlob Message
        {
            get{ return _message; }
            set{ _message = value; }
        }


      public override ushort Type_Id
        { get { return TypeId; } }



        
        /// <summary>
        /// A constant hash keeps GetHashCode consistent with the field-wise Equals below, since two
        /// equal records always hash alike.
        /// </summary>
        public  override int GetHashCode()
        { return 0; }
        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            // Objects of any other type, including subclasses, go to the base comparison instead
            // of being checked field by field here.
            if (obj.GetType() != typeof(TrafficLogClient)) return base.Equals(obj);
            
            var o = (TrafficLogClient)obj;
            if (!_from.Equals(o._from)) return false;
            if (!_to.Equals(o._to)) return false;
            if (!_xnpHead.Equals(o._xnpHead)) return false;
            if (!_fiHead.Equals(o._fiHead)) return false;
            if (!_message.Equals(o._message)) return false;
            return true;
        }

        
        public static bool operator ==(TrafficLogClient a, TrafficLogClient b)
        { 
           // Two null references are equal, and a null left side against a non-null right side is
           // not; otherwise Equals decides, and it returns false for a null right side.
           return  (System.Object.ReferenceEquals(a, null)) ? (System.Object.ReferenceEquals(b, null)) : a.Equals(b);
        }
            
        

        public static bool operator !=(TrafficLogClient a, TrafficLogClient b)
        { 
          return  (!(a == b));
        }
        

        public override void ToBinaryStream(BinaryWriter writer)
        {
        
            try
            {
                _from.ToBinaryStream(writer);
                _to.ToBinaryStream(writer);
                _xnpHead.ToBinaryStream(writer);
                _fiHead.ToBinaryStream(writer);
                _message.ToBinaryStream(writer);
            }
            catch(Exception)
            {
                throw;
            }
        }

    }

    
}
