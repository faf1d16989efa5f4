using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Core.CommonTypes;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// This global variable holds data about the device(s) currently registered/connected 
    /// via the XNP Wire protocol. Its name is the same as its class name, just without the 
    /// namespace and with the word Variable at the end.    
	/// The "TempRegistered" is not shown because the variable is not null padded, therefore 
	/// the number only arrays @​​@​​@​​cannot be written or read as the function framework 
	/// will return @​@​​@​​BAD_PARAM_2.@​​@​​@​​The number of devices is filled in by the 
	/// function as it is to be read only.   
    /// </summary>
    [Obsolete()]
    [Variable]
    internal class MountedDevicesV1 : VariableType 
    {
        /// <summary>Variable Id</summary>
        public const ushort VariableId = 0xFF01;
        
        /// <summary>The number of registered devices.  This variable is updated by the function 
        /// and is read only.@​​@​​@​​. The number of registered devices.  This variable is 
        /// updated by the function and is read only.@​​@​​@​​@​​​​ This variable is updated 
        /// by the function and is read only.@​​@​​@​​The mounted device structure no longer 
        /// includes the registered until streamed at variable, instead its message is sent 
        /// via a register v2.@​​@​​@​​This value is not unpackable because its legnth is 
        /// determined by the value it contains.  This is not supported by the packing rules 
        /// @​"-)     For more advanced users, the value is determined by the function, but 
        /// should be considered to be NumDevicesV1*size of "MountedDeviceV1.  </summary>
        private TArray<MountedDeviceV1> _Devices;
        
        public MountedDevicesV1()
        {
            // Starts with an empty array so serializing a new instance writes an empty list rather
            // than failing on null.
            this._Devices = new TArray<MountedDeviceV1>();
        }
  
        public MountedDevicesV1(
            TArray<MountedDeviceV1> devices)
        {
            // Keeps the given array by reference; null here makes ToBinaryStream and Equals fail.
            this._Devices = devices;
        }
  
        /// <summary>The number of registered devices.  This variable is updated by the function 
        /// and is read only.@​​@​​@​​. The number of registered devices.  This variable is 
        /// updated by the function and is read only.@​​@​​@​​@​​​​ This variable is updated 
        /// by the function and is read only.@​​@​​@​​The mounted device structure no longer 
        /// includes the registered until streamed at variable, instead its message is sent 
        /// via a register v2.@​​@​​@​​This value is not unpackable because its legnth is 
        /// determined by the value it contains.  This is not supported by the packing rules 
        /// @​"-)     For more advanced users, the value is determined by the function, but 
        /// should be considered to be NumDevicesV1*size of "MountedDeviceV1.  </summary>
        public MountedDeviceV1[] Devices
        {
            get
            {
                // The property exposes a plain array through TArray's conversion, so callers never
                // handle TArray directly.
                return (MountedDeviceV1[])this._Devices;
            }
            set
            {
                // Setting converts the plain array back to TArray, which is what is serialized.
                this._Devices = (TArray<MountedDeviceV1>)value;
            }
        }
        public override ushort Variable_Id
        {
            get {
                // This id must stay distinct from the other supervisor variables here, which take
                // the following values.
                return VariableId;
            }
        }
        public override ushort Category
        {
            get
            {
                // Category 2 is shared by the mounted-device list, the wait time and the
                // disconnect timeout; the override name uses 16.
                return 2;
            }
        }
  
        /// <summary>The Function Interface Id to call with the UserDefinedFunction.</summary>
        public override byte Func_InterfaceId
        {
            get
            {
                return 0xFF;
            }
        }
  
        /// <summary>Returns the hash code for this object.</summary>
        public override int GetHashCode()
        {
            // A constant hash keeps equal objects hashing alike since Equals compares contents,
            // but every instance lands in the same bucket.
            return 0;
        }
  
        /// <summary>Determines whether this instance and a specified object.</summary>
        public override bool Equals(Object obj)
        {
            if (obj == null)
                return false;
  
            // Any object of another type, even a derived one, is compared by the base class
            // instead of by the device list.
            if (obj.GetType() != typeof(MountedDevicesV1))
                return base.Equals(obj);
  
            MountedDevicesV1 val = (MountedDevicesV1)obj;
  
            // Equality rests only on the device array, as decided by TArray's own Equals.
            if (!_Devices.Equals(val._Devices))
                return false;
  
            return true;
        }
  
        /// <summary>Tests if the left value is equal to the right value.</summary>
        /// <param name="a">The object to the left of the == symbol.</param>
        /// <param name="b">The object to the right of the == symbol.</param>
        /// <returns>true if the left value is equal to the right value; false otherwise</returns>
        public static bool operator == (MountedDevicesV1 a, MountedDevicesV1 b)
        {
            // If both are null, or both are same instance, return true.
            if (System.Object.ReferenceEquals(a, b))
                return true;
  
            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
                return false;
  
            // Both sides are non-null here, so Equals can be called on a without a null check.
            return a.Equals(b);
        }
  
        /// <summary>Tests if the left value is not equal to the right value.</summary>
        /// <param name="a">The object to the left of the != symbol.</param>
        /// <param name="b">The object to the right of the != symbol.</param>
        /// <returns>true if the left value is not equal to the right value; false otherwise</returns>
        public static bool operator != (MountedDevicesV1 a, MountedDevicesV1 b)
        {
            // Defined through == so the two operators cannot disagree.
            return !(a == b);
        }
  
        /// <summary>Serializes the contents of this object to a binary stream.</summary>
        /// <param name="writer ">Binary stream to to write serialized object to. Method 
        /// does not close writer when complete.</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Only the device array is written; no count field is written separately by this
                // class.
                _Devices.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>Unserializes a stream and initializes this object.</summary>
        /// <param name="reader ">Binary stream to unserialize from. Method does 
        /// not close reader when complete.</param>
        /// <param name="count">The number of bytes available from this stream to 
        /// parse.</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The whole array is replaced by what is unpacked from the stream.
                Globals.UnPack(reader, out this._Devices);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is set before the error propagates.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
