/*
 * Holds one traffic log record in the opposite direction to TrafficLogClient: the sender is a
 * DeviceInfo and the receiver a ClientInfo, followed by an XNP header, an FI header and a message
 * blob. ToBinaryStream writes the five fields in order, and ParseBinaryStream reads them back in
 * the same order, so both must change together if a field is added or moved. Parsing records its
 * outcome in the inherited Parsed status.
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
    class TrafficLogDevice:DeviceValueType
        {
        DeviceInfo _from;
        ClientInfo _to;
        XnpHeader _xnpHead;
        FiHeader _fiHead;
        TBlob _message;

        
        public const ushort TypeId = 9438;
        
         public TrafficLogDevice()
        {
            _from = new DeviceInfo();
            _to = new ClientInfo();
            _xnpHead = new XnpHeader();
            _fiHead = new FiHeader();
            _message = new TBlob();
        
        }
        
         public TrafficLogDevice(DeviceInfo from, ClientInfo to, XnpHeader xnpHead, FiHeader fiHead, TBlob message)
        {
            _from = from;
            _to = to;
            _xnpHead = xnpHead;
            _fiHead = fiHead;
            _message = message;
        
        }

        public DeviceInfo From
        {
            get{ return _from; }
            set{ _from = value; }
        }
        public ClientInfo To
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



        
        public  override int GetHashCode()
        { return 0; }
        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            // Exact type test: a subclass instance goes to the base comparison rather than to the
            // field checks.
            if (obj.GetType() != typeof(TrafficLogDevice)) return base.Equals(obj);
            
            var o = (TrafficLogDevice)obj;
            if (!_from.Equals(o._from)) return false;
            if (!_to.Equals(o._to)) return false;
            if (!_xnpHead.Equals(o._xnpHead)) return false;
            if (!_fiHead.Equals(o._fiHead)) return false;
            if (!_message.Equals(o._message)) return false;
            return true;
        }

        
        /// <summary>
        /// Null on both sides counts as equal; otherwise the left operand's Equals decides.
        /// </summary>
        public static bool operator ==(TrafficLogDevice a, TrafficLogDevice b)
        { 
           return  (System.Object.ReferenceEquals(a, null)) ? (System.Object.ReferenceEquals(b, null)) : a.Equals(b);
        }
            
        

        public static bool operator !=(TrafficLogDevice a, TrafficLogDevice b)
        { 
          return  (!(a == b));
        }
        

        /// <summary>
        /// Writes From, To, XnpHead, FiHead and Message in that sequence; the catch rethrows the
        /// original exception unchanged, so any writer error reaches the caller with its stack
        /// intact.
        /// </summary>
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

        
        /// <summary>
        /// Reads the five fields in the same sequence ToBinaryStream wrote them, each through
        /// Globals.UnPack straight into the field itself.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader,int count)
        {
        
            
            try
            {
                Globals.UnPack<DeviceInfo>(reader, out _from);
                Globals.UnPack<ClientInfo>(reader, out _to);
                Globals.UnPack<XnpHeader>(reader,out _xnpHead);
                Globals.UnPack<FiHeader>(reader, out _fiHead);
                Globals.UnPack<TBlob>(reader, out _message);

                // Complete is set only after all five fields have been unpacked without an
                // exception.
                Parsed = ParsedStatus.Complete;
             
            }
            catch(Exception)
            {
                // On failure the status becomes Failed and the exception propagates; fields
                // unpacked before the failing one keep their newly read values.
                Parsed = ParsedStatus.Failed;
                throw;
            }

           
        }
    }
    
}
