using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Core.CommonTypes;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// Allows the user to configure the amount of time that the supervisor will remain on 
    /// once all of the devices mounted to the supervisor have disconnected. Default is 300 
    /// seconds.  For version 1.26 a value of 255 was set to indicate an infinite timeout. 
    /// For version 1.41 and later an infinite timeout is obtained by setting the timeout 
    /// to 0.xff. 
    /// </summary>
    [Obsolete()]
    [Variable]
    internal class LastClientDisconnectedTimeout : VariableType 
    {
        /// <summary>Variable Id</summary>
        public const ushort VariableId = 0xFF03;
        
        /// <summary>Last client disconnected timeout in seconds.@​​@​​@​​For version 1.26, a 
        /// value of 255 represents an infinite@​​@​​@​​ timeout.@​​@​​@​​For version 1.41 and 
        /// later an infinite timeout is obtained by setting the timeout to 0.xff. </summary>
        private TU16 _TimeoutValue;
        
  
        /// <summary>Default Constructor </summary>
        public LastClientDisconnectedTimeout()
        {
            // The default 0x012C is 300 seconds, matching the default given in the class summary.
            this._TimeoutValue = new TU16(0x012C);
        }
    
        /// <summary>Constructor that initializes all fields. </summary>
		/// <param name="timeoutValue">Last client disconnected timeout in 
		/// seconds.@​​@​​@​​For version 1.26, a value of 255 represents an 
		/// infinite@​​@​​@​​ timeout.@​​@​​@​​For version 1.41 and later an infinite timeout is 
		/// obtained by setting the timeout to 0.xff. </param>
        public LastClientDisconnectedTimeout(
            TU16 timeoutValue)
        {
            // Stored as given with no range check; the value that means an infinite timeout is not
            // treated specially here.
            this._TimeoutValue = timeoutValue;
        }
  
        /// <summary>Last client disconnected timeout in seconds.@​​@​​@​​For version 1.26, a 
        /// value of 255 represents an infinite@​​@​​@​​ timeout.@​​@​​@​​For version 1.41 and 
        /// later an infinite timeout is obtained by setting the timeout to 0.xff. </summary>
        public TU16 TimeoutValue
        {
            get
            {
                return this._TimeoutValue;
            }
            set
            {
                this._TimeoutValue = value;
            }
        }
        public override ushort Variable_Id
        {
            get {
                // Id 0xFF03 follows the registering wait time at 0xFF02.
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
            // A constant hash is consistent with the content-based Equals but puts all instances
            // in one bucket.
            return 0;
        }
  
        /// <summary>Determines whether this instance and a specified object.</summary>
        public override bool Equals(Object obj)
        {
            if (obj == null)
                return false;
  
            // Objects of another type fall back to the base comparison.
            if (obj.GetType() != typeof(LastClientDisconnectedTimeout))
                return base.Equals(obj);
  
            LastClientDisconnectedTimeout val = (LastClientDisconnectedTimeout)obj;
  
            // Equality depends only on the timeout value.
            if (!_TimeoutValue.Equals(val._TimeoutValue))
                return false;
  
            return true;
        }
  
        /// <summary>Tests if the left value is equal to the right value.</summary>
        /// <param name="a">The object to the left of the == symbol.</param>
        /// <param name="b">The object to the right of the == symbol.</param>
        /// <returns>true if the left value is equal to the right value; false otherwise</returns>
        public static bool operator == (LastClientDisconnectedTimeout a, LastClientDisconnectedTimeout b)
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
        public static bool operator != (LastClientDisconnectedTimeout a, LastClientDisconnectedTimeout b)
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
                // The payload is the single 16-bit timeout in seconds.
                _TimeoutValue.ToBinaryStream(writer);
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
                // Overwrites the timeout with the value read from the stream.
                Globals.UnPack(reader, out this._TimeoutValue);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is recorded before the error is rethrown.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
