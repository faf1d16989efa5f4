using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Value type carried by the store and get temperature compensation messages. Its four fields
    /// travel as two 16-bit terms followed by two 32-bit terms.
    /// </summary>
    [DataAttribute()]
    internal class TemperatureCompensationCoefficients : DeviceValueType
    {
        private TS16 _mTempCorrX;
        private TS16 _mTempCorrY;
        private TS32 _mQuadCorrX;
        private TS32 _mQuadCorrY;

        /// <summary>
        /// Identifies this value type. Other value types here use 0x401 and 0x402, so keep this one
        /// distinct from them.
        /// </summary>
        public const ushort TypeId = 0x403;

        //no parameters constructor
        public TemperatureCompensationCoefficients()
        {
            _mTempCorrX = new TS16();
            _mTempCorrY = new TS16();
            _mQuadCorrX = new TS32();
            _mQuadCorrY = new TS32();
        }

        //constructor
        public TemperatureCompensationCoefficients(TS16 tempCorrX, 
                                                   TS16 tempCorrY, 
                                                   TS32 quadCorrX, 
                                                   TS32 quadCorrY)
        {
            _mTempCorrX = tempCorrX;
            _mTempCorrY = tempCorrY;
            _mQuadCorrX = quadCorrX;
            _mQuadCorrY = quadCorrY;
        }


        //Temperature correction parameter in x direction
        public TS16 TempCorrX
        {
            get { return _mTempCorrX; }
            set { _mTempCorrX = value; }
        }

        //Temperature correction parameter in y direction
        public TS16 TempCorrY
        {
            get { return _mTempCorrY; }
            set { _mTempCorrY = value; }
        }

        //Quadratic temperature correction parameter in x direction
        public TS32 QuadCorrX
        {
            get { return _mQuadCorrX; }
            set { _mQuadCorrX = value; }
        }

        //Quadratic temperature correction parameter in y direction
        public TS32 QuadCorrY
        {
            get { return _mQuadCorrY; }
            set { _mQuadCorrY = value; }
        }

        /// <summary>
        /// Reports TypeId so the framework can map this value back to its class.
        /// </summary>
        public override ushort Type_Id
        {
            get { return TypeId; }
        }

        #region Overridden Comparison Methods

        /// <summary>
        /// A constant hash keeps equal instances hashing alike whatever their field values. The
        /// cost is that every instance lands in the same hash bucket.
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
            // The exact type is compared, not "is", so a subclass instance never counts as equal
            // to this class.
            if (null == obj)
                return false;
            else if (obj.GetType() == typeof(TemperatureCompensationCoefficients))
            {
                TemperatureCompensationCoefficients temp = (TemperatureCompensationCoefficients)obj;
                // All four coefficients must match. A mismatch in any one of them makes the
                // instances unequal.
                if (_mTempCorrX.Equals(temp._mTempCorrX) &&
                    _mTempCorrY.Equals(temp._mTempCorrY) &&
                    _mQuadCorrX.Equals(temp._mQuadCorrX) &&
                    _mQuadCorrY.Equals(temp._mQuadCorrY))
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
        public static bool operator ==(TemperatureCompensationCoefficients a, TemperatureCompensationCoefficients b)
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
        public static bool operator !=(TemperatureCompensationCoefficients a, TemperatureCompensationCoefficients b)
        {
            return !(a == b);
        }
        #endregion
    }
}
