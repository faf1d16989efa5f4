using System;
using System.Diagnostics;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Variable wrapping an AlignmentOffsets value, identified by PrimaryVariableId within category
    /// 8.
    /// </summary>
    [VariableAttribute()]
    class PrimaryCalibrationVariable : VariableType
    {
        private AlignmentOffsets _calibrationParams;

        /// <summary>
        /// Must stay distinct from 0x402 and from the 0x403 used by the coefficient type.
        /// </summary>
        public const ushort PrimaryVariableId = 0x401;
        public PrimaryCalibrationVariable()
        {
            // A default value keeps Equals and ToBinaryStream free of nulls.
            _calibrationParams = new AlignmentOffsets();
        }

        public PrimaryCalibrationVariable(AlignmentOffsets calibrationParams)
        {
            _calibrationParams = calibrationParams;
        }

        public AlignmentOffsets CalibrationParams
        {
            get { return _calibrationParams; }
            set { _calibrationParams = value; }
        }

        public override ushort Variable_Id
        {
            get { return PrimaryVariableId; }
        }

        public override ushort Category
        {
            // Category 8, which differs from the 1 used by SecondaryCalibrationVariable.
            get { return 8; }
        }

        public override byte Func_InterfaceId
        {
            get { return 4; }
        }

        #region Overridden comparison methods
        /// <summary>
        /// A constant hash makes all instances collide but keeps it consistent with Equals.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Determines whether the specified <see cref="T:System.Object"/> is equal to the current <see cref="T:System.Object"/>.
        /// </summary>
        /// <param name="obj">The <see cref="T:System.Object"/> to compare with the current <see cref="T:System.Object"/>. </param>
        public override bool Equals(object obj)
        {
            if (null == obj)
                return false;
            else if (obj.GetType() == typeof(PrimaryCalibrationVariable))
            {
                PrimaryCalibrationVariable temp = (PrimaryCalibrationVariable)obj;
                // Equality depends wholly on AlignmentOffsets.Equals.
                if (_calibrationParams.Equals(temp._calibrationParams))
                    return true;
                else
                    return false;
            }
            else
                return base.Equals(obj);
        }
        /// <summary>
        /// Implements the operator ==.
        /// </summary>
        /// <param name="a">A.</param>
        /// <param name="b">The b.</param>
        /// <returns>
        /// The result of the operator.
        /// </returns>
        public static bool operator ==(PrimaryCalibrationVariable a, PrimaryCalibrationVariable b)
        {
            // If both are null, or both are same instance, return true.
            if (ReferenceEquals(a, b))
            {
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            return a.Equals(b);

        }

        /// <summary>
        /// Implements the operator !=.
        /// </summary>
        /// <param name="a">A.</param>
        /// <param name="b">The b.</param>
        /// <returns>
        /// The result of the operator.
        /// </returns>
        public static bool operator !=(PrimaryCalibrationVariable a, PrimaryCalibrationVariable b)
        {
            return !(a == b);
        }
        #endregion

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The payload is only the wrapped value. ParseBinaryStream reads the same single
                // value.
                _calibrationParams.ToBinaryStream(writer);
            }
            catch (Exception e)
            {
                Debug.WriteLine(string.Concat("Exception Error: "), e.ToString());
                throw;
            }
        }

        /**
         * Parsing input binary stream.
         * Parameters: 
         * 
         * count - incoming binary stream size
         */
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Replaces the wrapped instance with a freshly unpacked one.
                Globals.UnPack(reader, out _calibrationParams);
                //in the end of parse, the tsp_status must set to ParsedStatus.PARSED or ParsedStatus.BAD_PARSED
                base.Parsed = ParsedStatus.Complete;

            }
            catch (Exception e)
            {
                Debug.WriteLine(string.Concat("Exception Error: "), e.ToString());
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
