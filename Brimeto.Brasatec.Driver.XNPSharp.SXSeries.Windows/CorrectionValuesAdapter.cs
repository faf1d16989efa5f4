/*
 * Adapts the instrument's tilt offset and tracker collimation readings to the generic
 * instrument-error interface by comparing the type parameter against two interface types. Both
 * methods first require a connected sensor, then dispatch on TInstrumentError, recognising only
 * ITiltOffset and ITrackerCollimationError.
 */
namespace DeviceMessages
{
    using Brimeto.Brasatec.DriverCommon.Interfaces.Corrections;
    using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation;
    using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Corrections;
    using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.InstrumentErrors;
    using Brimeto.Brasatec.Interfaces;
    using Brimeto.Brasatec.Interfaces.Corrections;
    using Brimeto.Brasatec.Interfaces.TotalStation.Corrections;

    internal class CorrectionValuesAdapter : BrasatecCorrectionValuesBase
    {
        private readonly InstrumentSensor sensor;

        public CorrectionValuesAdapter(InstrumentSensor sensor)
        {
            this.sensor = sensor;
        }

        /// <summary>
        /// Reports true for exactly the two error types that GetError can build, and false for any
        /// other type.
        /// </summary>
        public override bool IsSupported<TInstrumentError>()
        {
            this.sensor.CheckConnected();
            if (typeof(TInstrumentError) == typeof(ITiltOffset))
            {
                return true;
            }
            if (typeof(TInstrumentError) == typeof(ITrackerCollimationError))
            {
                return true;
            }
            return false;
        }

        public override TInstrumentError GetError<TInstrumentError>()
        {
            this.sensor.CheckConnected();
            if (typeof(TInstrumentError) == typeof(ITiltOffset))
            {
                SxSeriesInstrument instrument = this.sensor.Instrument;
                Vector2 tiltOffset;
                instrument.GetTiltOffset(out tiltOffset);
                // The tilt offset is built with DeltaY as the first argument and DeltaX as the
                // second.
                return (TInstrumentError)((object)new TiltOffset((double)tiltOffset.DeltaY, (double)tiltOffset.DeltaX));
            }
            if (typeof(TInstrumentError) == typeof(ITrackerCollimationError))
            {
                Point2D angularError;
                this.sensor.Instrument.GetAngularError(out angularError);
                // The collimation error takes the angular error's X first and Y second.
                return (TInstrumentError)((object)new TrackerCollimationError((double)angularError.X, (double)angularError.Y));
            }
            // An unrecognised type yields default(TInstrumentError) rather than an exception, so
            // callers can check IsSupported first.
            return default(TInstrumentError);
        }
    }
}
