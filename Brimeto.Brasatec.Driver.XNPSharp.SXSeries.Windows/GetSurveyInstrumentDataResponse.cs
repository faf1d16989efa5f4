using System;
using Brimeto.Types;
using System.ComponentModel;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Reply to GetSurveyInstrumentData carrying four precision sets followed by four TD64 values,
    /// in a fixed order.
    /// </summary>
    [Response]
    internal class GetSurveyInstrumentDataResponse : DeviceResponse<GetSurveyInstrumentDataResponse>
    {
        #region Fields
        /// <summary>
        /// Field order here mirrors the wire order: four PrecisionSet blocks first, then the min
        /// range, max range, wavelength and refraction index.
        /// </summary>
        private PrecisionSet drPrecision;
        private PrecisionSet prismPrecision;
        private PrecisionSet drTrackingPrecision;
        private PrecisionSet prismTrackingPrecision;
        /// <summary>
        /// The names say metres, but the value is passed through with no unit conversion in this
        /// class.
        /// </summary>
        private TD64 drMinRangeInMeter;
        private TD64 drMaxRangeInMeter;
        /// <summary>
        /// The name says nanometres; like the ranges, the value is stored as read, with no
        /// conversion.
        /// </summary>
        private TD64 wavelengthInNanoMeter;
        private TD64 groupRefractionIndex;
        #endregion

        #region FunctionID
        /// <summary>
        /// Must equal GetSurveyInstrumentDataRequest.CommandCode (27) for pairing.
        /// </summary>
        public const byte CommandCode = 27;

        /// <summary>
        /// The default constructor for the function 
        /// </summary>
        public GetSurveyInstrumentDataResponse()
            : base()
        {
          // Every field gets a fresh default, so ToBinaryStream has a value to write even on a
          // newly constructed response.
          drPrecision = new PrecisionSet();
          prismPrecision = new PrecisionSet();
          drTrackingPrecision = new PrecisionSet();
          prismTrackingPrecision = new PrecisionSet();
          drMinRangeInMeter = new Brimeto.Types.TD64();
          drMaxRangeInMeter = new Brimeto.Types.TD64();
          wavelengthInNanoMeter = new Brimeto.Types.TD64();
          groupRefractionIndex = new Brimeto.Types.TD64();
        }

        /// <summary>
        /// The constructor for the function with all parameters
        /// </summary>
        /// <param name="drPrecision">The precision for direct reflex</param>
        /// <param name="prismPrecision">The precision for prism</param>
        /// <param name="drTrackingPrecision">The tracking precision for direct reflex</param>
        /// <param name="prismTrackingPrecision">The tracking pecision for prism</param>
        /// <param name="drMinRangeInMeter">The min range for direct reflex</param>
        /// <param name="drMaxRangeInMeter">The max range for direct reflex</param>
        /// <param name="wavelengthInNanoMeter">The wavelength</param>
        /// <param name="groupRefractionIndex">The group refraction index</param>
        public GetSurveyInstrumentDataResponse(PrecisionSet drPrecision, PrecisionSet prismPrecision, PrecisionSet drTrackingPrecision, PrecisionSet prismTrackingPrecision, TD64 drMinRangeInMeter, TD64 drMaxRangeInMeter, TD64 wavelengthInNanoMeter, TD64 groupRefractionIndex)
            : base()
        {
            // All eight values are stored as passed; there is no check that the min range is at
            // most the max range.
            this.drPrecision = drPrecision;
            this.prismPrecision = prismPrecision;
            this.drTrackingPrecision = drTrackingPrecision;
            this.prismTrackingPrecision = prismTrackingPrecision;
            this.drMinRangeInMeter = drMinRangeInMeter;
            this.drMaxRangeInMeter = drMaxRangeInMeter;
            this.wavelengthInNanoMeter = wavelengthInNanoMeter;
            this.groupRefractionIndex = groupRefractionIndex;
        }
        #endregion

        #region Parameters
        /// <summary>
        /// The precision for direct reflex
        /// </summary>
        public PrecisionSet DrPrecision
        {
          get { return this.drPrecision; }
          set { this.drPrecision = value; }
        }

        /// <summary>
        /// The precision for prism
        /// </summary>
        public PrecisionSet PrismPrecision
        {
          get { return this.prismPrecision; }
          set { this.prismPrecision = value; }
        }

        /// <summary>
        /// The tracking precision for direct reflex
        /// </summary>
        public PrecisionSet DrTrackingPrecision
        {
          get { return this.drTrackingPrecision; }
          set { this.drTrackingPrecision = value; }
        }

        /// <summary>
        /// The tracking precision for prism
        /// </summary>
        public PrecisionSet PrismTrackingPrecision
        {
          get { return this.prismTrackingPrecision; }
          set { this.prismTrackingPrecision = value; }
        }

        /// <summary>
        /// The min range for direct reflex
        /// </summary>
        public TD64 DrMinRange
        {
          // The property drops the InMeter suffix of its field, but returns the same stored value
          // unchanged.
          get { return this.drMinRangeInMeter; }
          set { this.drMinRangeInMeter = value; }
        }

        /// <summary>
        /// The max range for direct reflex
        /// </summary>
        public TD64 DrMaxRange
        {
          get { return this.drMaxRangeInMeter; }
          set { this.drMaxRangeInMeter = value; }
        }

        /// <summary>
        /// The wavelength
        /// </summary>
        public TD64 Wavelength
        {
          // Returns the raw stored value; the unit is only implied by the field name.
          get { return this.wavelengthInNanoMeter; }
          set { this.wavelengthInNanoMeter = value; }
        }

        /// <summary>
        /// The Group Refraction index
        /// </summary>
        public TD64 GroupRefractionIndex
        {
          get { return this.groupRefractionIndex; }
          set { this.groupRefractionIndex = value; }
        }
        #endregion

        #region Properties
        /// <summary>
        /// Set this property if the request is only for internal use
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        /// <summary>
        /// Function Id
        /// </summary>
        public override byte Func_Id
        {
            get { return GetSurveyInstrumentDataResponse.CommandCode; }
        }

        /// <summary>
        /// Function name
        /// </summary>
        public override string Func_Name
        {
            get { return "GetSurveyInstrumentData"; }
        }

        /// <summary>
        /// Interface Id. (Which bus is used for transmitting the frame.)
        /// </summary>
            public override byte Func_InterfaceId
        {
            get { return 48; }
        }

        /// <summary>
        /// Timeout value in milliseconds
        /// </summary>
            public override TU16 DefaultTimeOut
        {
            get {return 0;}
        }
        #endregion

        #region Serialization
        /// <summary>
        /// Converts a Response to a byte file
        /// </summary>
        /// <param name="writer">
        ///     The created stream
        /// </param>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
          {
            // Writes all eight values in the order ParseBinaryStream reads them; reordering either
            // method breaks the round trip.
            try
            {
                // Each PrecisionSet writes itself, so its layout is defined by that type rather
                // than here.
                drPrecision.ToBinaryStream(writer);
                prismPrecision.ToBinaryStream(writer);
                drTrackingPrecision.ToBinaryStream(writer);
                prismTrackingPrecision.ToBinaryStream(writer);
                ((DeviceValueType)drMinRangeInMeter).ToBinaryStream(writer);
                ((DeviceValueType)drMaxRangeInMeter).ToBinaryStream(writer);
                ((DeviceValueType)wavelengthInNanoMeter).ToBinaryStream(writer);
                ((DeviceValueType)groupRefractionIndex).ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // The exception is rethrown unchanged; a partial write is left in the stream.
                throw;
            }
        }
        /// <summary>
        /// Converts a byte array  to a Response message
        /// </summary>
        /// <param name="reader">
        ///     The stream to get the data to convert
        /// </param>
        /// <param name="count">
        ///     Length of the data
        /// </param>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
          {
            try
            {
              // Reads in the same order ToBinaryStream writes: precision sets first, then the
              // scalars.
              Globals.UnPack(reader, out this.drPrecision);
              Globals.UnPack(reader, out this.prismPrecision);
              Globals.UnPack(reader, out this.drTrackingPrecision);
              Globals.UnPack(reader, out this.prismTrackingPrecision);
              // The four TD64 values follow the precision sets; if a PrecisionSet read consumes
              // the wrong size, these shift.
              Globals.UnPack(reader, out this.drMinRangeInMeter);
              Globals.UnPack(reader, out this.drMaxRangeInMeter);
              Globals.UnPack(reader, out this.wavelengthInNanoMeter);
              Globals.UnPack(reader, out this.groupRefractionIndex);
              // Set only once all eight reads have completed.
              Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
              // Fields read before the failure keep their new values while the rest keep the old
              // ones.
              Parsed = ParsedStatus.Failed;
              throw;
            }
        }
        #endregion
    }
}
