using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;


namespace DeviceMessages
{
    /// <summary>
    /// <para>
    /// <center><h3>SetUserLaserFocusCalibrationResponse</h3></center>
    /// Structure for response to the SetUserLaserFocusCalibration command.
    /// </para>
    /// <para>
    /// This response type is passed into ITSDevice.Execute(PostRequest) and
    /// see type documentation for sample usage.
    ///
    /// The information presented in this document is subject to change
    /// without notice.
    ///
    /// Created from XML file: TPSStaging/Brimeto.Brasatec.Driver.XNPSharp.TPSXNPSharp/Brimeto.Brasatec.Driver.XNPSharp.SXSeries/SXSeries.MessagesLevelVersion.xml
    /// &lt;summary&gt;
    /// This function sets the user laser focus calibration values.
    /// It returns the added offset to the laser focus position.
    /// The LaserFocusStep property must be set to true before using this offset.
    /// &lt;/summary&gt;
    /// </para>
    /// </summary>
    [ResponseAttribute]
    class SetUserLaserFocusCalibrationResponse : DeviceResponse<SetUserLaserFocusCalibrationResponse>
    {
        #region Constants

        /// <summary>
        /// The ResponseId equals the request's CommandId of 0x0D.
        /// </summary>
        public const byte ResponseId = (byte)0x0D;

        #endregion

        #region Constructor(s)
        public SetUserLaserFocusCalibrationResponse()
        {
        }

        #endregion

        #region Properties

        /// <summary>
        /// <para>This property specifies if the command is INTERNAL or EXTERNAL.</para>
        /// <para>Internal commands are NOT accessible from outside of the Device Interface Library</para>
        /// <para>External commands are accessible form outside of the Device Interface Library</para>
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }

        }

        /// <summary>
        /// <para>
        /// ID associated with the message output response.
        /// This number is unique within the function being called.
        /// See the appropriate XML for message output that include a
        /// numbering scheme that is descriptive of the command or output.
        /// </para>
        /// </summary>
        public override byte Func_Id
        {
            // Pairs the reply with its request.
            get { return (byte)ResponseId; }
        }

        /// <summary>
        /// <para>
        /// Variable returned as a result of calling ITSDevice.Execute(PostRequest)
        /// on the object.  The function name is descriptive of the
        /// command executed.
        /// </para>
        /// </summary>
        public override string Func_Name
        {
            get { return "SetUserLaserFocusCalibration"; }
        }


        /// <summary>
        /// <para>
        /// Instrument interface ID.  Command is only applicable
        /// for this system.
        /// </para>
        /// </summary>
        public override byte Func_InterfaceId
        {
            get { return (byte)22; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 0; }
        }
        #endregion


        #region Method(s)
        /// <summary>
        /// <para>
        /// Method to convert the response message into a Binary Stream and send it to the instrument.
        /// Generated based on message type.
        /// </para>
        /// </summary>
        /// <param name="writer">BinaryWriter to convert the message in to binary format</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // An empty payload, so nothing is written.
            try
            {
            }
            catch (System.Exception ex)
            {
                throw;
            }
        }


        /// <summary>
        /// <para>
        /// Method to convert the binary stream contained in a
        /// BinaryReader into a response message.
        /// Generated based on message type.
        /// </para>
        /// </summary>
        /// <param name="reader">BinaryReader to convert the message in to binary format</param>
        /// <param name="count">The number of bytes actually read from the binary stream for debugging</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            // There is nothing to read, so the parse always reports Good.
            try
            {
                // Successful parse.  Set the Parsed flag appropriately.
                Parsed = ParsedStatus.Complete;
            }
            catch (System.Exception ex)
            {
                // Bad is kept for a consistent state if this ever throws.
                Parsed = ParsedStatus.Failed;

                // Rethrow the exception to let the caller know something went wrong.
                throw;
            }
        }
        #endregion
    }
}
