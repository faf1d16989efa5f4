using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;


namespace DeviceMessages
{
    /// <summary>
    /// <para>
    /// <center><h3>SetUserLaserFocusCalibrationRequest</h3></center>
    /// Structure for request to the SetUserLaserFocusCalibration command.
    /// </para>
    /// <para>
    /// This request type is passed into ITSDevice.Execute(PostRequest) and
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
    [RequestAttribute]
    class SetUserLaserFocusCalibrationRequest : DeviceRequest<SetUserLaserFocusCalibrationRequest>
    {
        #region Data Member(s)
        /// <summary>
        /// <para>Offset for focusing in face 1.</para>
        /// <para>Range: [-0.5mm - 0.5mm]</para>
        /// </summary>
        private TD64 offsetFace1;
        /// <summary>
        /// <para>Offset for focusing in face 2.</para>
        /// <para>Range: [-0.5mm - 0.5mm]</para>
        /// </summary>
        private TD64 offsetFace2;
        #endregion

        #region Constants

        /// <summary>
        /// Id 0x0D pairs with SetUserLaserFocusCalibrationResponse.
        /// </summary>
        public const byte CommandId = (byte)0x0D;

        #endregion

        #region Constructor(s)
        public SetUserLaserFocusCalibrationRequest()
        {
            // Defaults avoid an unset field when writing.
            offsetFace1 = new TD64();
            offsetFace2 = new TD64();
        }

        public SetUserLaserFocusCalibrationRequest(
            TD64 offsetFace1,
            TD64 offsetFace2)
        {
            // Stored as given; the documented range here is minus 0.5 mm to plus 0.5 mm, far
            // narrower than the auto focus offsets.
            this.offsetFace1 = offsetFace1;
            this.offsetFace2 = offsetFace2;
        }
        #endregion

        #region Properties
        /// <summary>
        /// <para>Parameter for request.</para>
        /// <para>
        /// <par>Offset for focusing in face 1.</par>
        /// Range: [-0.5mm - 0.5mm]
        /// </para>
        /// </summary>
        public TD64 Face1Offset
        {
            get { return offsetFace1; }
            set { offsetFace1 = value; }
        }
        /// <summary>
        /// <para>Parameter for request.</para>
        /// <para>
        /// <par>Offset for focusing in face 2.</par>
        /// Range: [-0.5mm - 0.5mm]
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
            // Face 1 then face 2, the same layout as the auto focus Set request.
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
                // Parse data required for this type
                // Parse offsetFace1 from binary stream.
                Globals.UnPack<TD64>(reader, out offsetFace1);

                // Parse offsetFace2 from binary stream.
                Globals.UnPack<TD64>(reader, out offsetFace2);

                // Successful parse.  Set the Parsed flag appropriately.
                Parsed = ParsedStatus.Complete;
            }
            catch (System.Exception ex)
            {
                // A partial read can leave offsetFace1 updated while Parsed is Bad.
                Parsed = ParsedStatus.Failed;

                // Rethrow the exception to let the caller know something went wrong.
                throw;
            }
        }
        #endregion

    }
}
