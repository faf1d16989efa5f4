using System;
using System.Diagnostics;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Variable wrapping a SightingCalibration value, identified by SecondaryVariableId within
    /// category 1.
    /// </summary>
    [VariableAttribute()]
    class SecondaryCalibrationVariable : VariableType
    {
        /// <summary>
        /// The field name differs from the type name, but both refer to this one
        /// SightingCalibration value.
        /// </summary>
        private SightingCalibration _stagingCalibrationParameters;

        /// <summary>
        /// Must stay distinct from 0x401 and 0x403, which are used by sibling types.
        /// </summary>
        public const ushort SecondaryVariableId = 0x402;
        public SecondaryCalibrationVariable()
        {
            // A default value keeps Equals and ToBinaryStream free of nulls.
            _stagingCalibrationParameters = new SightingCalibration();
        }

        /// <summary>
        /// Keeps the caller's instance without copying it.
        /// </summary>
        public SecondaryCalibrationVariable(SightingCalibration calibrationParams)
        {
            _stagingCalibrationParameters = calibrationParams;
        }

        public SightingCalibration CalibrationParams
        {
            get { return _stagingCalibrationParameters; }
            set { _stagingCalibrationParameters = value; }
        }

        public override ushort Variable_Id
        {
            get { return SecondaryVariableId; }
        }

        public override ushort Category
        {
            // Category 1, unlike the primary variable's 8.
            get { return 1; }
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
            else if (obj.GetType() == typeof(SecondaryCalibrationVariable))
            {
                SecondaryCalibrationVariable temp = (SecondaryCalibrationVariable)obj;
                // Equality depends wholly on SightingCalibration.Equals.
                if (_stagingCalibrationParameters.Equals(temp._stagingCalibrationParameters))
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
        public static bool operator ==(SecondaryCalibrationVariable a, SecondaryCalibrationVariable b)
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
        public static bool operator !=(SecondaryCalibrationVariable a, SecondaryCalibrationVariable b)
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
                _stagingCalibrationParameters.ToBinaryStream(writer);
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
                // Replaces the wrapped instance, so references taken earlier no longer reflect the
                // parsed data.
                Globals.UnPack(reader, out _stagingCalibrationParameters);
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
