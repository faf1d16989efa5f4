using System;
using System.ComponentModel;
using System.IO;
using System.Linq;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.CommonTypes;

namespace Brimeto.Core.DeviceCommon { 
    /// <summary>
    /// This variable has the device's capability list. This variable is Obsolate, 
    /// </summary>
    [Variable]
    [Obsolete]
    internal class Capabilities : VariableType
    {
        /// <summary>
        /// The list of capabilities reported by the device, held as a protocol array.
        /// </summary>
        private TArray<Capability> _capabilityList;

        /// <summary>
        ///  This variable has the device's capability list. This variable is Obsolate, : Capabilities : DeviceCommonVariables:515
        /// </summary>
        public const ushort VariableId = 515;
  
        #region Constructors

        /// <summary>
        /// Constructor
        /// </summary>
        public Capabilities()
        {
            // The list defaults to empty, so a new instance serialises as a zero-length array.
            _capabilityList = new TArray<Capability>();
        }

        /// <summary>
        /// Constructor to initialize all members
        /// </summary>
        /// <param name="capabilityList"> A capabilityList </param>
        public Capabilities(TArray<Capability> capabilityList)
        {
            // The array passed in is stored by reference.
            _capabilityList = capabilityList;
        }

        #endregion
        
        #region Variable Type Class Members
        /// <summary>
        /// A capabilityList
        /// </summary>
        public Capability[] CapabilityList
        {
            // The getter converts to a plain Capability[] through TArray's conversion.
            get { return (Capability[])_capabilityList; }
            // The setter replaces the whole TArray with one converted from the given array.
            set { _capabilityList = (TArray<Capability>)value; }
        }

        /// <summary>
        /// Variable_Id 
        /// </summary>
        public override ushort Variable_Id
        {
            // Must stay equal to the VariableId constant 515.
            get { return 515; }
        }

        /// <summary>
        /// Category to which this variable belongs
        /// </summary>
        public override ushort Category
        {
            // Category 4.
            get { return 4; }
        }

        /// <summary>
        /// Partition in which this variable is available
        /// </summary>
        public override byte Func_InterfaceId
        {
            // Interface 2, shared by this namespace.
            get { return 2; }
        }

        /// <summary>
        /// GetHashCode
        /// </summary>
        /// <returns> int </returns>    
        public override int GetHashCode()
        {
            // The constant hash keeps equal instances hashing the same.
            return 0;
        }

        /// <summary>
        /// Equals;  This method was implemented since the == and != have been implemented.
        /// </summary>
        /// <param name="obj"> Object passed in to check against.</param>
        /// <returns> bool </returns>
        public override bool Equals(object obj)
        {
            // Null is never equal to an instance.
            if (obj == null)
                return false;
            // Dont use GetType alone, it fails if obj derives from base class
            if (obj.GetType() != typeof(Capabilities))
                return base.Equals(obj);
            // Past the exact-type check, this cast is guaranteed to succeed.
            Capabilities item = (Capabilities)obj;
            // Equality rests entirely on TArray's Equals for the capability list.
            if (_capabilityList.Equals(item._capabilityList) == false)
                return false;
            return true;
        }

        /// <summary>
        ///  == operator
        /// </summary>
        /// <param name="a"> A object to be evaluated</param>
        /// <param name="b"> A object to compare with a</param>
        /// <returns>bool</returns>
        public static bool operator ==(Capabilities a, Capabilities b)
        {
            // If both are null, or both are same instance, return true.
            if (System.Object.ReferenceEquals(a, b))
            {  return true;  }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {  return false;  }

            // Reached only when both operands are non-null and distinct.
            return a.Equals(b);
        }

        /// <summary>
        ///  != operator
        /// </summary>
        /// <param name="a">The first operator</param>
        /// <param name="b">The second operator</param>
        /// <returns> bool</returns>
        public static bool operator !=(Capabilities a, Capabilities b)
        { return !(a == b); }

        /// <summary>
        /// ToBinaryStream
        /// </summary>
        /// <param name="writer"> </param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The only payload is the capability array; parsing reads back the same type.
                _capabilityList.ToBinaryStream(writer);

            }
            catch
            {
                throw;
            }
        }

        /// <summary>
        /// ParseBinaryStream
        /// </summary>
        /// <param name="reader"> </param>
        /// <param name="count"> </param>
		public override void	ParseBinaryStream( BinaryReader reader, int count )
        {
            try
            {
                // UnPack builds a new TArray of Capability from the stream and replaces the list.
                Globals.UnPack<TArray<Capability>>(reader, out _capabilityList);
                // Complete is set only after the whole array was read.
                Parsed = ParsedStatus.Complete;
        
            }
            catch (Exception)
            {
 
                // Failed is set before the rethrow, the same as the other types.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
}
