using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;


namespace DeviceMessages
{
    /// <summary>
    /// <para>
    /// <center><h3>GetUserLaserFocusCalibrationResponse</h3></center>
    /// Structure for response to the GetUserLaserFocusCalibration command.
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
    /// This function get the user laser focus calibration values.
    /// These values are sent for saving in the instrument when a face 1 and a face 2 are done.
    /// &lt;/summary&gt;
    /// </para>
    /// </summary>
    [ResponseAttribute]
    class GetUserLaserFocusCalibrationResponse : DeviceResponse<GetUserLaserFocusCalibrationResponse>
    {
        #region Data Member(s)
        /// <summary>
        /// <para>The offset in the focusing range [-0.5mm - 0.5mm] which corresponds to the face 1.</para>
        /// <para>Valid if the LaserFocusStep property is true, otherwise 0.0 mm.</para>
        /// </summary>
        private TD64 offsetFace1;
        /// <summary>
        /// <para>The offset in the focusing range [-0.5mm - 0.5mm] which corresponds to the face 2.</para>
        /// <para>Valid if the LaserFocusStep property is true, otherwise 0.0 mm.</para>
        /// </summary>
        private TD64 offsetFace2;
        #endregion

        #region Constants

        /// <summary>
        /// Shares 0x0E with the laser Get request.
        /// </summary>
        public const byte CommandId = (byte)0x0E;

        #endregion

        #region Constructor(s)
        public GetUserLaserFocusCalibrationResponse()
        {
            // Fresh values mean writing is possible before any parse.
            offsetFace1 = new TD64();
            offsetFace2 = new TD64();
        }

        public GetUserLaserFocusCalibrationResponse(
            TD64 offsetFace1,
            TD64 offsetFace2)
        {
            // Assigned with no check against the documented range of minus 0.5 mm to plus 0.5 mm.
            this.offsetFace1 = offsetFace1;
            this.offsetFace2 = offsetFace2;
        }
        #endregion

        #region Properties
        /// <summary>
        /// <para>Parameter for response.</para>
        /// <para>
        /// <par>The offset in the focusing range [-0.5mm - 0.5mm] which corresponds to the face 1.</par>
        /// Valid if the LaserFocusStep property is true, otherwise 0.0 mm.
        /// </para>
        /// </summary>
        public TD64 Face1Offset
        {
            // The value is only valid when LaserFocusStep is true; otherwise the instrument
            // reports 0.0 mm.
            get { return offsetFace1; }
            set { offsetFace1 = value; }
        }
        /// <summary>
        /// <para>Parameter for response.</para>
        /// <para>
        /// <par>The offset in the focusing range [-0.5mm - 0.5mm] which corresponds to the face 2.</par>
        /// Valid if the LaserFocusStep property is true, otherwise 0.0 mm.
        /// </para>
        /// </summary>
        public TD64 Face2Offset
        {
            get { return offsetFace2; }
            set { offsetFace2 = value; }
        }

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
            get { return (byte)CommandId; }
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
            get { return "GetUserLaserFocusCalibration"; }
        }


        /// <summary>
        /// <para>
        /// Instrument interface ID.  Command is only applicable
        /// for this system.
        /// </para>
        /// </summary>
        public override byte Func_InterfaceId
        {
            // Interface 22 is shared across the set.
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
            // Face 1 is written first, then face 2, the order the parse reads them.
            try
            {
                // Add offsetFace1 into binary stream.
                ((Brimeto.Types.TD64)offsetFace1).ToBinaryStream(writer);

                // Add offsetFace2 into binary stream.
                ((Brimeto.Types.TD64)offsetFace2).ToBinaryStream(writer);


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
            try
            {
                // Parse offsetFace1 from binary stream.
                Globals.UnPack<TD64>(reader, out offsetFace1);

                // Parse offsetFace2 from binary stream.
                Globals.UnPack<TD64>(reader, out offsetFace2);

                Parsed = ParsedStatus.Complete;
            }
            catch (System.Exception ex)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
}
