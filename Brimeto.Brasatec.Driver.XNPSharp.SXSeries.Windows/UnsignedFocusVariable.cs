using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using System.ComponentModel;


namespace DeviceMessages
{
    /// <summary>
    /// <para>
    /// <center><h3>UnsignedFocusVariable</h3></center>
    /// Structure for variable AutoFocusStep.
    /// </para>
    /// <para>
    /// This variable is used in ToBinaryStream and ParseBinaryStream to request the instrument to send or set the variable value.
    ///
    /// The information presented in this document is subject to change
    /// without notice.
    ///
    /// Created from XML file: TPSStaging/Brimeto.Brasatec.Driver.XNPSharp.TPSXNPSharp/Brimeto.Brasatec.Driver.XNPSharp.SXSeries/SXSeries.MessagesLevelVersion.xml
    /// &lt;summary&gt;
    /// Focus control wheel accurancy.
    /// Range: [0 - 255]
    /// &lt;/summary&gt;
    /// </para>
    /// </summary>
    [VariableAttribute]
    class UnsignedFocusVariable : VariableType
    {
        #region Data Member(s)
        /// <summary>
        /// <para>
        /// <RangeAttribute>
        /// <Min>0</Min>
        /// <Max>255</Max>
        /// </RangeAttribute>
        /// </para>
        /// </summary>
        private TU16 steps;
        #endregion

        #region Constants

        /// <summary>
        /// Variable code 0x1602 follows the signed variable's 0x1601.
        /// </summary>
        public const ushort VariableCode = (ushort)0x1602;

        #endregion

        #region Constructor(s)
        public UnsignedFocusVariable()
        {
            // The default is 170 steps, which lies within the documented range of 0 to 255.
            steps = new TU16(170);
        }

        public UnsignedFocusVariable(TU16 steps)
        {
            // Stored as given; TU16 can hold values above the documented maximum of 255.
            this.steps = steps;
        }
        #endregion

        #region Properties
        /// <summary>
        /// <para>
        /// <center><h4>Parameter</h4></center>
        /// Parameter for variable.
        /// Focus control wheel accurancy.
        /// Range: [0 - 255]
        /// </para>
        /// </summary>
        public TU16 Steps
        {
            get { return steps; }
            set { steps = value; }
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
            // Category 1 differs from the signed variable's category of 8.
            get { return (ushort)1; }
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
            // A constant hash still agrees with Equals, since equal objects share it.
            return 0; //no fields defined as hash members
        }

        /// <summary>
        /// <para>See base documentation in Variable type.</para>
        /// </summary>
        public override bool Equals(Object obj)
        {
            // A null argument is never equal.
            if (obj == null)
            {
                return false;
            }

            // Other types are delegated to base.Equals.
            if (obj.GetType() != typeof(UnsignedFocusVariable))
            {
                return base.Equals(obj);
            }

            UnsignedFocusVariable variable = obj as UnsignedFocusVariable;

            // Only steps is compared, since it is the sole field.
            if (!this.steps.Equals(variable.steps))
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
        public static bool operator ==(UnsignedFocusVariable a, UnsignedFocusVariable b)
        {
            // The object casts stop this operator from recursing. Null equals only null.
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
        public static bool operator !=(UnsignedFocusVariable a, UnsignedFocusVariable b)
        {
            // Defined through == so the two always agree.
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
            // Written as 16 bits even though the documented range of 0 to 255 would fit in a byte;
            // the width must match what the instrument expects.
            try
            {
                ((Brimeto.Types.TU16)steps).ToBinaryStream(writer);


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
                // Parse steps from binary stream.
                Globals.UnPack<TU16>(reader, out steps);

                Parsed = ParsedStatus.Complete;
            }
            catch (System.Exception ex)
            {
                // Set before rethrowing; steps may keep its old value.
                Parsed = ParsedStatus.Failed;

                // Rethrow the exception to let the caller know something went wrong.
                throw;
            }
        }
        #endregion
    }
}
