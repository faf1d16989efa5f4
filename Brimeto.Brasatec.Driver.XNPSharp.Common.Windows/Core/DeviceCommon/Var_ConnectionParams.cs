using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.CommonTypes;

namespace Brimeto.Core.DeviceCommon
{
    /// <summary>
    /// The address of the device to the client for the purposes of estabilishing a data connection
    /// </summary>
    [Variable]
    internal class Var_ConnectionParams : VariableType
    {
        /// <summary>
        /// The address is kept as a TStringA, so it goes over the wire as a string, not as packed
        /// bytes.
        /// </summary>
        private TStringA _tcpIpAddr;

        /// <summary>
        ///  The address of the device to the client for the purposes of estabilishing a data connection : Var_ConnectionParams : DeviceCommonVariables:517
        /// </summary>
        public const ushort VariableId = 517;

        #region Constructors

        /// <summary>
        /// Constructor
        /// </summary>
        public Var_ConnectionParams()
        {
            _tcpIpAddr = new TStringA("127.0.0.1");
        }

        /// <summary>
        /// Constructor to initialize all members
        /// </summary>
        /// <param name="tcpIpAddr"> DTCP/IP address.</param>
        public Var_ConnectionParams(TStringA tcpIpAddr)
        {
            // The given TStringA is stored as passed, with no check of its format.
            _tcpIpAddr = tcpIpAddr;
        }

        #endregion


        #region Variable Type Class Members
        /// <summary>
        /// DTCP/IP address.
        /// </summary>
        public TStringA TcpIpAddr
        {
            get { return _tcpIpAddr; }
            set { _tcpIpAddr = value; }
        }

        /// <summary>
        /// Variable_Id 
        /// </summary>
        public override ushort Variable_Id
        {
            // Must stay equal to the VariableId constant 517.
            get { return 517; }
        }

        /// <summary>
        /// Category to which this variable belongs
        /// </summary>
        public override ushort Category
        {
            // Category 16.
            get { return 16; }
        }

        /// <summary>
        /// Partition in which this variable is available
        /// </summary>
        public override byte Func_InterfaceId
        {
            // Interface 2, the same as the rest of this namespace.
            get { return 2; }
        }

        /// <summary>
        /// GetHashCode
        /// </summary>
        /// <returns> int </returns>
        public override int GetHashCode()
        {
            // The constant hash stays consistent with the field-wise Equals.
            return 0;
        }

        /// <summary>
        /// Equals;  This method was implemented since the == and != have been implemented.
        /// </summary>
        /// <param name="obj"> Object passed in to check against.</param>
        /// <returns> bool </returns>
        public override bool Equals(object obj)
        {
            // A null argument returns false.
            if (obj == null)
                return false;
            // Dont use GetType alone, it fails if obj derives from base class
            if (obj.GetType() != typeof(Var_ConnectionParams))
                return base.Equals(obj);
            // The exact-type check above guarantees this cast.
            Var_ConnectionParams item = (Var_ConnectionParams)obj;
            // Two instances are equal when their address strings compare equal under
            // TStringA.Equals.
            if (_tcpIpAddr.Equals(item._tcpIpAddr) == false)
                return false;
            return true;
        }

        /// <summary>
        ///  == operator
        /// </summary>
        /// <param name="a"> A object to be evaluated</param>
        /// <param name="b"> A object to compare with a</param>
        /// <returns>bool</returns>
        public static bool operator ==(Var_ConnectionParams a, Var_ConnectionParams b)
        {
            // If both are null, or both are same instance, return true.
            if (System.Object.ReferenceEquals(a, b))
            {
                // This also returns true when both operands are null.
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                // Exactly one side is null here.
                return false;
            }

            // Both sides are non-null, so the comparison goes to Equals.
            return a.Equals(b);
        }

        /// <summary>
        ///  != operator
        /// </summary>
        /// <param name="a">The first operator</param>
        /// <param name="b">The second operator</param>
        /// <returns> bool</returns>
        public static bool operator !=(Var_ConnectionParams a, Var_ConnectionParams b)
        {
            // This mirrors == so the two operators always agree.
            return !(a == b);
        }

        /// <summary>
        /// ToBinaryStream
        /// </summary>
        /// <param name="writer"> </param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The payload is only the address string, read back by ParseBinaryStream with the
                // same type.
                _tcpIpAddr.ToBinaryStream(writer);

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
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // UnPack replaces the default loopback address with the value read from the
                // stream.
                Globals.UnPack<TStringA>(reader, out _tcpIpAddr);
                // Complete is set only when the string was read without error.
                Parsed = ParsedStatus.Complete;
        
            }
            catch (Exception)
            {

                // Failed is set first, then the exception is passed on unchanged.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
}
