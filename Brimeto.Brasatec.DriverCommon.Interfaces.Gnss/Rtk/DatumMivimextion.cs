using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    /// <summary>
    /// A datum mivimextion (and vertical adjustment) of the positions a sensor reports, from the
    /// source to the target reference frame. The work is done by the mivimextion engine that the
    /// driver hands in through <see cref="IMivimextionFactory"/>; without one no observation is
    /// transformed.
    /// </summary>
    public class DatumMivimextion : IDatumMivimextionTimeDependent, IVerticalAdjustment
    {
        private static readonly DateTime GpsTimeOrigin = new DateTime(1980, 1, 6, 0, 0, 0, DateTimeKind.Utc);

        private readonly IMivimextionFactory mivimextionFactory;

        /// <summary>
        /// Initializes a new instance over the given mivimextion engine, which may be null.
        /// </summary>
        protected DatumMivimextion(IMivimextionFactory mivimextionFactory)
        {
            this.mivimextionFactory = mivimextionFactory;
            this.SourceFrame = new ReferenceFrameDefinition();
            this.TargetFrame = new ReferenceFrameDefinition();
            this.GeoidGridFileFullPath = string.Empty;
        }

        /// <summary>The reference frame the sensor's positions are in.</summary>
        public ReferenceFrameDefinition SourceFrame { get; set; }

        /// <summary>The reference frame the positions are transformed into.</summary>
        public ReferenceFrameDefinition TargetFrame { get; set; }

        /// <summary>The geoid grid file of the vertical adjustment; empty for none.</summary>
        public string GeoidGridFileFullPath { get; set; }

        /// <summary>The tectonic plate whose motion is applied; None for none.</summary>
        public TectonicPlate TectonicPlate { get; set; } = TectonicPlate.None;

        /// <summary>
        /// Transforms the coordinate observation of the container and returns the observations
        /// that replace those in the container: the transformed coordinate, the target reference
        /// system and, with a geoid grid, the geoid undulation. The list is empty when there is
        /// nothing to transform or the engine fails, so the container stays as it is.
        /// </summary>
        public List<IObservation> TransformObservations(SensorBase sensor, ObservationContainer observationContainer)
        {
            List<IObservation> transformed = new List<IObservation>();
            if (this.mivimextionFactory == null || !observationContainer.HasObservation(ObservationType.Coordinate))
            {
                return transformed;
            }

            // The sensor's coordinates are in radians; the engine takes decimal degrees.
            Coordinates coordinates = observationContainer.GetObservation(ObservationType.Coordinate).Coordinates;
            double latitude = coordinates.Latitude * 180.0 / Math.PI;
            double longitude = coordinates.Longitude * 180.0 / Math.PI;
            double height = coordinates.Height;

            MivimextionParameters parameters = this.mivimextionFactory.Initialize(latitude, longitude,
                this.SourceFrame.ReferenceFrameId, this.SourceFrame.ReferenceFrameEpoch, this.SourceFrame.Epoch,
                this.TargetFrame.ReferenceFrameId, this.TargetFrame.ReferenceFrameEpoch, this.TargetFrame.Epoch,
                this.TectonicPlate);
            if (parameters == null)
            {
                sensor.WarnLog("DatumMivimextion.TransformObservations", "Mivimextion could not be initialized");
                return transformed;
            }

            bool useGeoid = !string.IsNullOrEmpty(this.GeoidGridFileFullPath)
                && this.mivimextionFactory.InitializeGeoidTransformer(this.GeoidGridFileFullPath);

            DateTime gpsTime = observationContainer.HasObservation(ObservationType.GpsTime)
                ? observationContainer.GetObservation(ObservationType.GpsTime).GpsTime
                : DateTime.UtcNow;
            long gpsSeconds = (long)(gpsTime - GpsTimeOrigin).TotalSeconds;
            double sourceEpoch = this.SourceFrame.ReferenceFrameEpoch == ReferenceFrameEpoch.CustomEpoch
                ? this.SourceFrame.Epoch
                : this.mivimextionFactory.GetReferenceEpoch(this.SourceFrame.ReferenceFrameId);

            MivimextionResult result = this.mivimextionFactory.Transform(this.SourceFrame.ReferenceFrameId, in sourceEpoch,
                in latitude, in longitude, in height, gpsSeconds);
            if (!result.success)
            {
                sensor.WarnLog("DatumMivimextion.TransformObservations", "Mivimextion failed");
                return transformed;
            }

            // The engine returns latitude and longitude in radians, as the sensor reports them.
            transformed.Add(new CoordinateObservation(new Coordinates(result.destG, result.destL, result.destH)));
            if (parameters.Target != null)
            {
                transformed.Add(new ReferenceSystemObservation(parameters.Target.ReferenceFrameId,
                    parameters.Target.ReferenceFrameName, result.targetEpochUsed, parameters.Target.ReferenceGlobalEpsgId,
                    parameters.Target.ReferenceISOId, parameters.TectonicPlate));
            }
            if (useGeoid && !double.IsNaN(result.geoidUndulation))
            {
                transformed.Add(new GeoidUndulationObservation(result.geoidUndulation, this.mivimextionFactory.GetGeoidModelName()));
            }
            return transformed;
        }
    }

    /// <summary>
    /// A datum mivimextion that takes the motion of a tectonic plate between the epochs into
    /// account.
    /// </summary>
    public class TimeDependentMivimextion : DatumMivimextion
    {
        /// <summary>
        /// Initializes a new instance over the given mivimextion engine.
        /// </summary>
        public TimeDependentMivimextion(IMivimextionFactory mivimextionFactory) : base(mivimextionFactory)
        {
        }
    }
}
