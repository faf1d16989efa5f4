using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Core.CommonTypes;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// In some cases it is not desirable for the XNP Instrument (Device) to override the 
    /// Supervisor's name with its own.  The override name can be changed if the name isn't 
    /// correct or be set to a blank string to stop it from using the device name whenever 
    /// register requests occur.  
    /// </summary>
    [Variable]
    internal class InstrumentOverrideName : VariableType 
    {
        /// <summary>Variable Id</summary>
        public const ushort VariableId = 0xFF04;
        
        /// <summary>The custom supervisor name between 2 and 16 characters in length. Shorter 
        /// or longer lengths will be ignored. Include a byte count that is 0. Anything that 
        /// is in this variable is ignore in any form processing that the supervisor may 
        /// require.</summary>
        private TStringW _CustomName;
        
  
        /// <summary>Default Constructor </summary>
        public InstrumentOverrideName()
        {
            // Starts with a new TStringW so a fresh instance serializes without a null field.
            this._CustomName = new TStringW();
        }
    
        /// <summary>Constructor that initializes all fields. </summary>
		/// <param name="customName">The custom supervisor name between 2 and 16 characters in 
		/// length. Shorter or longer lengths will be ignored. Include a byte count that is 0. 
		/// Anything that is in this variable is ignore in any form processing that the 
		/// supervisor may require. </param>
        public InstrumentOverrideName(
            TStringW customName)
        {
            // The name is stored unchanged; the 2 to 16 character limit is not enforced here.
            this._CustomName = customName;
        }
  
        /// <summary>The custom supervisor name between 2 and 16 characters in length. Shorter 
        /// or longer lengths will be ignored. Include a byte count that is 0. Anything that 
        /// is in this variable is ignore in any form processing that the supervisor may 
        /// require.</summary>
        public TStringW CustomName
        {
            get
            {
                return this._CustomName;
            }
            set
            {
                this._CustomName = value;
            }
        }
        public override ushort Variable_Id
        {
            get {
                // Id 0xFF04 follows the disconnect timeout at 0xFF03.
                return VariableId;
            }
        }
        public override ushort Category
        {
            get
            {
                // Unlike the other supervisor variables in category 2, this one is in category 16.
                return 16;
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
            // Returns a constant so equal names always hash alike.
            return 0;
        }
  
        /// <summary>Determines whether this instance and a specified object.</summary>
        public override bool Equals(Object obj)
        {
            if (obj == null)
                return false;
  
            // Another type is compared by the base class, not by name.
            if (obj.GetType() != typeof(InstrumentOverrideName))
                return base.Equals(obj);
  
            InstrumentOverrideName val = (InstrumentOverrideName)obj;
  
            // Equality is whatever TStringW's Equals decides about the two names.
            if (!_CustomName.Equals(val._CustomName))
                return false;
  
            return true;
        }
  
        /// <summary>Tests if the left value is equal to the right value.</summary>
        /// <param name="a">The object to the left of the == symbol.</param>
        /// <param name="b">The object to the right of the == symbol.</param>
        /// <returns>true if the left value is equal to the right value; false otherwise</returns>
        public static bool operator == (InstrumentOverrideName a, InstrumentOverrideName b)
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
        public static bool operator != (InstrumentOverrideName a, InstrumentOverrideName b)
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
                // The payload is only the name, written in TStringW's own format.
                _CustomName.ToBinaryStream(writer);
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
                // Replaces the name with the one read; its length is not checked.
                Globals.UnPack(reader, out this._CustomName);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is set before the rethrow.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
