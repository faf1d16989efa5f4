using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;


namespace DeviceMessages
{
    /// <summary>
    /// <para>
    /// <center><h3>CalculateUserLaserFocusCalibrationRequest</h3></center>
    /// Structure for request to the CalculateUserLaserFocusCalibration command.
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
    /// This function calculates the offset from 2 laser focus measurements in face 1 and face 2, if the target is at known equal distances.
    /// Use the measurement commands DoMeasure or DoMeasureMultipleTimes to calculate the zoom. So commands MeasurePoint or
    /// MeasurePointMultipleTimes cannot be used.
    /// The zoom calculation must be done twice:
    /// 1. First calculate the zoom in face 1, with target bright enough to obtain a signal for 1.5 times the focusing distance. For example, if the focusing
    /// distance is 4 m, it is required to obtain a signal at 6 m and still below 150 m in the distance measurement mode Rough and use a simple target.
    /// policy. The target should be at the prism center, No offset should be used. W it is possible to obtain a signal at 6 m, always calculate the zoom
    /// with the known distance closer to the instrument. The range is given as information in the AF Calibration data sheet but is dependant on the
    /// measurement mode (Rough/Fine). It is possible to obtain 6 m with a simple prism, but in no case with a reflex tape. The user should use an equally bright
    /// target.
    /// 2. The zoom measurement in face 2 should be done with the same target. It is not required to place the target with Quick ID in face 2. If the targets
    /// The user has to take care on this point is not correct aligned with the instrument, The target should again be at the prism center, No offset should
    /// be used and the target should be moved towards the correct direction to obtain a valid signal as in face 1.
    /// Afterwards the instrument must send autofocus commands to save permanently in its memory the calculated values. This function will send for each one
    /// this command only if calculated successfully.
    /// Note that these calibration points are overwriting a factory calibration which is always working, so it is better to do a zoom calculation in just few
    /// emplacements, in-between which the autofocus calibration functions correctly. The user can be satisfied to have obtained a bright signal with his target
    /// at 6 m and should not check this limit concrete using this command, because in such conditions the computation errors are more significant. If the
    /// target is brighter at 8 m and in general in-between the distances 6 - 8 m, it is better to place the target at 8 m for the calibration. The aim is to find
    /// the maximum brighter signal with the simple target we have.
    /// At 2.5 m focus the average adjustments are expected to be below 10 cm, which is currently allowed as maximum, if we define consider a one face only
    /// approach. Having two faces, the deviation is expected to be much lower.
    /// So it is recommended to check the distance measurement in one point in the middle between the focusing points in 2.5 m and 8 m perform focusing with
    /// the known adjustment for that distance (the middle one) and check the achieved tangential deviation. If it is above 10cm it can be easily compensated
    /// ie. with the autofocus distance adjustment in the instrument. The measurement can be done by the measurement application or by Terminal 2. The
    /// difference between the distances is the correction needed to be included in the autofocus commands given through Terminal 2:
    /// SetAutoFocusAdjustment and SetAutoFocusOn with parameter 2.5 m.
    /// Colors of focusing ruler:
    /// The reference marks on the autro focus calibration data sheet have the usual colors: From 1.6 m to 6 m RED (focusing range). From 6 m to 100 m BLACK 
    /// From 100 m to 150 m GREEN (no focusing range).
    /// Differences through the whole device family:
    /// For devices in which a TFM (Fine focusing measurement) is supported, these commands can be used:
    /// TPS1100: TriggerFineMeasure
    /// 3D: MultiStartMeasurement
    /// 3D devices support sensor IMAT or THEODOLIT.
    /// In case a TriggerFineMeasure is implemented:
    /// QuickMeasure mode: TriggerFineMeasure must get the result by the GetRedundantDistance by the device
    /// NO Quick Measure mode: that user must get the results with GetRedundantDistance and execute function GetAngularMeasurementData individual with index.
    /// For 3D devices:
    /// Mode: Tilt sensor THEODOLIT: Get the result with MultiGetGuiFSMeasurementResult for one shot, get the results manually with GetAngularMeasurementdata
    /// and GetRedundantDistance for repeated measurements.
    /// Mode: Tilt sensor IMAT: Get the result with MultiGuiFSMeasurementResult for one shot, get the results manually with GetAngularMeasurementdata and GetRedundantDistance for repeated measurements.
    /// &lt;/summary&gt;
    /// </para>
    /// </summary>
    [RequestAttribute]
    class CalculateUserLaserFocusCalibrationRequest : DeviceRequest<CalculateUserLaserFocusCalibrationRequest>
    {
        #region Constants

        /// <summary>
        /// Id 0x0F pairs with the laser Calculate response.
        /// </summary>
        public const byte CommandId = (byte)0x0F;

        #endregion

        #region Constructor(s)
        /// <summary>
        /// There are no fields; the result comes from face measurements taken earlier.
        /// </summary>
        public CalculateUserLaserFocusCalibrationRequest()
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
            // The id used to match this request with the reply.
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
            get { return "CalculateUserLaserFocusCalibration"; }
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
            // No payload is written.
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
            // Nothing is read.
            try
            {
                // Successful parse.  Set the Parsed flag appropriately.
                Parsed = ParsedStatus.Complete;
            }
            catch (System.Exception ex)
            {
                // Set before rethrowing, as in the other messages.
                Parsed = ParsedStatus.Failed;

                // Rethrow the exception to let the caller know something went wrong.
                throw;
            }
        }
        #endregion

    }
}
