using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using System.ComponentModel;


namespace DeviceMessages
{
    /// <summary>
    /// <para>
    /// <center><h3>SignedFocusVariable</h3></center>
    /// Structure for variable AutoFocusADJ.
    /// </para>
    /// <para>
    /// This variable is used in ToBinaryStream and ParseBinaryStream to request the instrument to send or set the variable value.
    ///
    /// The information presented in this document is subject to change
    /// without notice.
    ///
    /// Created from XML file: TPSStaging/Brimeto.Brasatec.Driver.XNPSharp.TPSXNPSharp/Brimeto.Brasatec.Driver.XNPSharp.SXSeries/SXSeries.MessagesLevelVersion.xml
    /// &lt;summary&gt;
    /// Individual focus adjustment and considered as 0 by the instrument.
    /// Range: [-7000 - 7000]
    /// &lt;/summary&gt;
    /// </para>
    /// </summary>
    [VariableAttribute]
    class SignedFocusVariable : VariableType
    {
        #region Data Member(s)
        /// <summary>
        /// <para>
        /// <RangeAttribute>
        /// <Min>-7000</Min>
        /// <Max>7000</Max>
        /// </RangeAttribute>
        /// </para>
        /// </summary>
        private TS16 value;
        #endregion

        #region Constants

        /// <summary>
        /// Variable code 0x1601 sits next to UnsignedFocusVariable's 0x1602.
        /// </summary>
        public const ushort VariableCode = (ushort)0x1601;

        #endregion

        #region Constructor(s)
        public SignedFocusVariable()
        {
            // The default is 0, which the instrument's note says it treats as no adjustment.
            value = new TS16(0);
        }

        public SignedFocusVariable(TS16 value)
        {
            // Stored without enforcing the documented range of minus 7000 to plus 7000.
            this.value = value;
        }
        #endregion

        #region Properties
        /// <summary>
        /// <para>
        /// <center><h4>Parameter</h4></center>
        /// Parameter for variable.
        /// Individual focus adjustment and considered as 0 by the instrument.
        /// Range: [-7000 - 7000]
        /// </para>
        /// </summary>
        public TS16 Value
        {
            get { return value; }
            set { this.value = value; }
        }

        /// <summary>
        /// <para>
        /// ID associated with the variable categorized as 16-bit unsigned
        /// integer.
        /// </para>
        /// </summary>
        public override ushort Variable_Id
        {
            get { return (ushort)VariableCode; }
        }

        /// <summary>
        /// <para>
        /// Category associated with the variable.  All the variables that
        /// are generic can be requested by setting the category to zero (0),
        /// requesting the message to the device, and parsing the message.
        /// The categorization is based on the data type of the variable and
        /// groups will be added to the list below as they are generated.
        /// </para>
        /// </summary>
        public override ushort Category
        {
            // Category 8 groups variables by data type, and this one differs from the unsigned
            // variable's category of 1.
            get { return (ushort)8; }
        }


        /// <summary>
        /// <para>
        /// Instrument interface ID.  Variable is only applicable
        /// for this system.
        /// </para>
        /// </summary>
        public override byte Func_InterfaceId
        {
            get { return (byte)22; }
        }


        /// <summary>
        /// <para>See base documentation in Variable type.</para>
        /// </summary>
        public override int GetHashCode()
        {
            // A constant hash is consistent with Equals, but every instance lands in the same
            // bucket.
            return 0; //no fields defined as hash members
        }

        /// <summary>
        /// <para>See base documentation in Variable type.</para>
        /// </summary>
        public override bool Equals(Object obj)
        {
            // A null argument is never equal to this instance.
            if (obj == null)
            {
                return false;
            }

            // For other types the comparison is left to the base class.
            if (obj.GetType() != typeof(SignedFocusVariable))
            {
                return base.Equals(obj);
            }

            SignedFocusVariable variable = obj as SignedFocusVariable;

            // Only value is compared, since it is the sole field.
            if (!this.value.Equals(variable.value))
            {
                return false;
            }

            //All of the object's instance fields were found to match.
            return true;

        }

        /// <summary>
        /// <para>See base documentation in Variable type.</para>
        /// </summary>
        /// <param name="a">First type object to compare</param>
        /// <param name="b">Second type object to compare</param>
        public static bool operator ==(SignedFocusVariable a, SignedFocusVariable b)
        {
            // Casting to object avoids calling this operator again recursively. Two nulls are
            // equal; exactly one null is not.
            if ((object)a == null || (object)b == null)
            {
                if ((object)a == null && (object)b == null)
                {
                    return true;
                }
            }
            else
            {
                return a.Equals(b);
            }

            return false;
        }

        /// <summary>
        /// <para>See base documentation in Variable type.</para>
        /// </summary>
        /// <param name="a">First type object to compare</param>
        /// <param name="b">Second type object to compare</param>
        public static bool operator !=(SignedFocusVariable a, SignedFocusVariable b)
        {
            // Defined through == so the two operators always agree.
            return !(a == b);
        }
        #endregion

        #region Method(s)

        /// <summary>
        /// <para>
        /// <center><h4>ToBinaryStream</h4></center>
        /// Method to convert the parameters required for this variable into
        /// a Binary Stream.
        /// </para>
        /// </summary>
        /// <param name="writer">BinaryWriter to convert the parameter(s) into binary format</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // Written as a 16-bit signed value, which holds minus 7000 to plus 7000 comfortably.
            try
            {
                ((Brimeto.Types.TS16)value).ToBinaryStream(writer);


            }
            catch (System.Exception ex)
            {
                throw;
            }
        }

        /// <summary>
        /// <para>
        /// <center><h4>ParseBinaryStream</h4></center>
        /// Method to convert the response to this variable into a BinaryWriter.
        /// Exceptions are thrown when data array size is not expected.
        /// </para>
        /// </summary>
        /// <param name="reader">BinaryReader from reader</param>
        /// <param name="count">Number of bytes read</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {

            try
            {
                // Parse data required for this type
                // Parse value from binary stream.
                Globals.UnPack<TS16>(reader, out value);

                Parsed = ParsedStatus.Complete;
            }
            catch (System.Exception ex)
            {
                // Set before rethrowing; value may keep its old content.
                Parsed = ParsedStatus.Failed;

                // Rethrow the exception to let the caller know something went wrong.
                throw;
            }
        }
        #endregion
    }
}
