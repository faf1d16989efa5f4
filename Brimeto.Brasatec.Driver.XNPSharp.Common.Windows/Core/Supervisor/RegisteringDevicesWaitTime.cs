using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Core.CommonTypes;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// Allows the supervisor to determine the wait time it will wait to check for devices 
    /// to register after a client sends a register function. If no device registers within 
    /// this time it will reset the registering state.  Setting a larger value will wait 
    /// longer to see if connected devices register and setting a smaller value will allow 
    /// the supervisor to determine the total number of registered devices quicker.  
    /// </summary>
    [Variable]
    internal class RegisteringDevicesWaitTime : VariableType 
    {
        /// <summary>Variable Id</summary>
        public const ushort VariableId = 0xFF02;
        
        /// <summary>Register wait time in hundreds of milliseconds.@​​@​​@​​Actual maximum time 
        /// should be 3200. No checking is done to determine if the actual wait time is 
        /// greater than 3200.@​​@​​@​​ There is an error in the handshake method that does not 
        /// allow it to wait the full time. </summary>
        private TU8 _WaitTime;
        
  
        /// <summary>Default Constructor </summary>
        public RegisteringDevicesWaitTime()
        {
            // The default of 0x14 is 20 units of a hundred milliseconds, that is 2 seconds.
            this._WaitTime = new TU8(0x0014);
        }
    
        /// <summary>Constructor that initializes all fields. </summary>
		/// <param name="waitTime">Register wait time in hundreds of 
		/// milliseconds.@​​@​​@​​Actual maximum time should be 3200. No checking is done to 
		/// determine if the actual wait time is greater than 3200.@​​@​​@​​ There is an error 
		/// in the handshake method that does not allow it to wait the full time. </param>
        public RegisteringDevicesWaitTime(
            TU8 waitTime)
        {
            // Stored as given; nothing here limits the range, and a TU8 can hold at most 255,
            // which is 25.5 seconds at this unit.
            this._WaitTime = waitTime;
        }
  
        /// <summary>Register wait time in hundreds of milliseconds.@​​@​​@​​Actual maximum time 
        /// should be 3200. No checking is done to determine if the actual wait time is 
        /// greater than 3200.@​​@​​@​​ There is an error in the handshake method that does not 
        /// allow it to wait the full time. </summary>
        public TU8 WaitTime
        {
            get
            {
                return this._WaitTime;
            }
            set
            {
                this._WaitTime = value;
            }
        }
        public override ushort Variable_Id
        {
            get {
                // Id 0xFF02 follows the mounted-device list at 0xFF01.
                return VariableId;
            }
        }
        public override ushort Category
        {
            get
            {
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
            // A constant hash stays consistent with the content-based Equals at the cost of every
            // instance sharing one bucket.
            return 0;
        }
  
        /// <summary>Determines whether this instance and a specified object.</summary>
        public override bool Equals(Object obj)
        {
            if (obj == null)
                return false;
  
            // An object of any other type is handed to the base comparison rather than treated as
            // unequal.
            if (obj.GetType() != typeof(RegisteringDevicesWaitTime))
                return base.Equals(obj);
  
            RegisteringDevicesWaitTime val = (RegisteringDevicesWaitTime)obj;
  
            // Only the wait time is compared, using TU8's own Equals.
            if (!_WaitTime.Equals(val._WaitTime))
                return false;
  
            return true;
        }
  
        /// <summary>Tests if the left value is equal to the right value.</summary>
        /// <param name="a">The object to the left of the == symbol.</param>
        /// <param name="b">The object to the right of the == symbol.</param>
        /// <returns>true if the left value is equal to the right value; false otherwise</returns>
        public static bool operator == (RegisteringDevicesWaitTime a, RegisteringDevicesWaitTime b)
        {
            // If both are null, or both are same instance, return true.
            if (System.Object.ReferenceEquals(a, b))
                return true;
  
            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
                return false;
  
            return a.Equals(b);
        }
  
        /// <summary>Tests if the left value is not equal to the right value.</summary>
        /// <param name="a">The object to the left of the != symbol.</param>
        /// <param name="b">The object to the right of the != symbol.</param>
        /// <returns>true if the left value is not equal to the right value; false otherwise</returns>
        public static bool operator != (RegisteringDevicesWaitTime a, RegisteringDevicesWaitTime b)
        {
            return !(a == b);
        }
  
        /// <summary>Serializes the contents of this object to a binary stream.</summary>
        /// <param name="writer ">Binary stream to to write serialized object to. Method 
        /// does not close writer when complete.</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The payload is the single byte-sized wait time.
                _WaitTime.ToBinaryStream(writer);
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
                // Replaces the wait time with the value read; nothing is clamped or checked.
                Globals.UnPack(reader, out this._WaitTime);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is set before rethrowing.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
