using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;


namespace DeviceMessages
{
    /// <summary>
    /// <para>
    /// <center><h3>SetUserAutoFocusCalibrationResponse</h3></center>
    /// Structure for response to the SetUserAutoFocusCalibration command.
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
    /// This function sets the user auto focus calibration values.
    /// It returns an offset for focusing the EDM at 2 m or less in Autofocus mode.
    /// The AutoFocusStep property must be set to true before using the offset values for distance measurement.
    /// &lt;/summary&gt;
    /// </para>
    /// </summary>
    [ResponseAttribute]
    class SetUserAutoFocusCalibrationResponse : DeviceResponse<SetUserAutoFocusCalibrationResponse>
    {
        #region Constants

        /// <summary>
        /// This id must match the request's CommandId so the reply pairs with its request; both use
        /// the same byte here.
        /// </summary>
        public const byte ResponseId = (byte)0x0A;

        #endregion

        #region Constructor(s)
        public SetUserAutoFocusCalibrationResponse()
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
                // Returning false keeps this response reachable from outside the device interface
                // library.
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
            get { return "SetUserAutoFocusCalibration"; }
        }


        /// <summary>
        /// <para>
        /// Instrument interface ID.  Command is only applicable
        /// for this system.
        /// </para>
        /// </summary>
        public override byte Func_InterfaceId
        {
            // Every message in this set reports interface 22, so a change here must be made on all
            // of them together.
            get { return (byte)22; }
        }

        public override TU16 DefaultTimeOut
        {
            // A zero timeout is passed on as is; what zero means is decided by the code that reads
            // this value.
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
            // This reply carries no payload, so nothing is written and the output stream is left
            // unchanged.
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
            // With no fields to read, the parse always succeeds and consumes no bytes, whatever
            // count says.
            try
            {
                // Successful parse.  Set the Parsed flag appropriately.
                Parsed = ParsedStatus.Complete;
            }
            catch (System.Exception ex)
            {
                // Parsed is marked Bad before the exception is rethrown, so the caller can still
                // see the failure state.
                Parsed = ParsedStatus.Failed;

                // Rethrow the exception to let the caller know something went wrong.
                throw;
            }
        }
        #endregion
    }
}
