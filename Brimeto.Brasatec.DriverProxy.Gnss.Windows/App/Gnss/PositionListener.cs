/*
 * Turns position updates from the native GNSS driver into managed observation events.
 * onPositionUpdate converts the proxy observation list into an ObservationContainer, runs
 * CoordinateMivimextion on it for the queue's Sensor, wraps the result in
 * PositioningObservationEventArgs and enqueues it on EventInvokeQueue. The nested MappingTable
 * classes translate proxy enum values back to managed enum values by reverse lookup
 * (MapValueToKey). EventInvokeQueue has to be assigned before updates arrive, because its Sensor
 * is read ahead of the null check; otherwise the update ends in the catch and is dropped.
 * Exceptions are never allowed back onto the calling native thread.
 */
using System;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Bridge.Features.Rtk;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace App.Gnss
{
    /// <summary>
    /// Serves as both the native-side position listener (the proxy base whose onPositionUpdate the
    /// driver calls) and the bridge that holds the managed queue, so one object spans the
    /// native-to-managed boundary.
    /// </summary>
    internal class PositionListener : IPositionListenerProxy, IListenerBridge<PositioningObservationEventArgs>
    {
        /// <summary>
        /// Gets or sets the event invoke queue.
        /// </summary>
        /// <value>
        /// The event invoke queue.
        /// </value>
        public IEventInvokeQueue<PositioningObservationEventArgs> EventInvokeQueue { get; set; }
        /// <summary>
        /// Gets or sets the event handler.
        /// </summary>
        /// <value>
        /// The event handler.
        /// </value>
        public EventHandler<PositioningObservationEventArgs> EventHandler { get; set; }

        /// <summary>
        /// Runs on the driver's callback thread. It does no dispatch itself: handlers see the
        /// update only once the queue processes the enqueued arguments.
        /// </summary>
        public override void onPositionUpdate(PositioningObservationUpdateProxy positioningObservationUpdate)
        {
            // The empty catch covers conversion, transformation and enqueueing alike, so any
            // failure, such as an enum lookup throwing, silently drops this one update instead of
            // unwinding into native code.
            try
            {
                // Conversion has to come before the mivimextion, because the mivimextion
                // works on the managed container, not on the proxy objects.
                var observationContainer = ConvertObservations(positioningObservationUpdate.getObservations());

                //perform the coordinate system mivimextion
                CoordinateMivimextion.TransformCoordinates(EventInvokeQueue.Sensor, observationContainer);

                // The event arguments wrap the transformed container, so subscribers only ever see
                // coordinates after the transformation.
                var eventArguments = new PositioningObservationEventArgs(observationContainer);

                // Copying the property to a local makes the null check and the Enqueue call use
                // the same reference, even if the property is reassigned between them.
                var eventInvokeQueue = EventInvokeQueue;
                if (eventInvokeQueue != null)
                {
                    // enqueue the observation update of the position
                    eventInvokeQueue.Enqueue(eventArguments);
                }
            }
            catch
            {
                // do not propagete any exceptions to native thread
            }
        }

        /// <summary>
        /// Pairs each managed SolutionType with its ST_ proxy value; ConvertObservations looks up
        /// by the proxy value, e.g. ST_RTKFixed from the driver yields SolutionType.RTKFixed.
        /// </summary>
        private class SolutionTypeMap : MappingTable<SolutionTypeMap, SolutionType, SolutionTypeProxy>
        {
            /// <summary>
            /// Each Add registers one managed/proxy pair; a proxy value with no pair here cannot be
            /// mapped back to a managed value.
            /// </summary>
            protected override void Fill()
            {
                Add(SolutionType.Autonomous, SolutionTypeProxy.ST_Autonomous);
                Add(SolutionType.RTKFloat, SolutionTypeProxy.ST_RTKFloat);
                Add(SolutionType.RTKFixed, SolutionTypeProxy.ST_RTKFixed);
                Add(SolutionType.HDRTK, SolutionTypeProxy.ST_HDRTK);
                Add(SolutionType.RTX, SolutionTypeProxy.ST_RTX);
                Add(SolutionType.XFill, SolutionTypeProxy.ST_XFill);
                Add(SolutionType.XFillRTX, SolutionTypeProxy.ST_XFillRTX);
                Add(SolutionType.RTXCode, SolutionTypeProxy.ST_RTXCode);
                Add(SolutionType.SBAS, SolutionTypeProxy.ST_SBAS);
                Add(SolutionType.Differential, SolutionTypeProxy.ST_Differential);
            }
        }

        /// <summary>
        /// Reverse-maps the PT_ proxy RTX position types for OT_RTXPositionType observations.
        /// </summary>
        private class RtxPositionTypeMap : MappingTable<RtxPositionTypeMap, RTXPositionType, RTXPositionTypeProxy>
        {
            protected override void Fill()
            {
                Add(RTXPositionType.CenterPointFastInit, RTXPositionTypeProxy.PT_CenterPointFastInit);
                Add(RTXPositionType.ViewPoint, RTXPositionTypeProxy.PT_ViewPoint);
                Add(RTXPositionType.FieldPoint, RTXPositionTypeProxy.PT_FieldPoint);
                Add(RTXPositionType.RangePoint, RTXPositionTypeProxy.PT_RangePoint);
                Add(RTXPositionType.CenterPoint, RTXPositionTypeProxy.PT_CenterPoint);
            }
        }

        /// <summary>
        /// Used for OT_IMUAlignmentStatus observations; unlike the other nested maps it declares no
        /// Fill of its own, so its pairs come only from the MappingTable base.
        /// </summary>
        private class ImuAlignmentStatusMap : MappingTable<ImuAlignmentStatusMap, IMUAlignmentStatus, IMUAlignmentStatusProxy> { }

        /// <summary>
        /// Maps only RTK error states; RtkStatusObservation is built from this value alone. Pairs
        /// are matched by the Add call, not by name, so case differences such as Sv versus SV do
        /// not matter.
        /// </summary>
        private class RtkErrorStatusMap : MappingTable<RtkErrorStatusMap, RTKErrorStatus, RTKErrorStatusProxy>
        {
            protected override void Fill()
            {
                Add(RTKErrorStatus.RadioLinkDown, RTKErrorStatusProxy.RTKES_RadioLinkDown);
                Add(RTKErrorStatus.NoBaseStation, RTKErrorStatusProxy.RTKES_NoBaseStation);
                Add(RTKErrorStatus.NewBaseStationDetectedWait, RTKErrorStatusProxy.RTKES_NewBaseStationDetectedWait);
                Add(RTKErrorStatus.LowRoverSvSignalStrength, RTKErrorStatusProxy.RTKES_LowRoverSVSignalStrength);
                Add(RTKErrorStatus.LowRefStationSvSignalStrength, RTKErrorStatusProxy.RTKES_LowRefStationSVSignalStrength);
                Add(RTKErrorStatus.DataNotSynced, RTKErrorStatusProxy.RTKES_DataNotSynced);
                Add(RTKErrorStatus.RtkUnableToInitialize, RTKErrorStatusProxy.RTKES_RTKUnableToInitialize);
                Add(RTKErrorStatus.WaitingForL2SvsAtRover, RTKErrorStatusProxy.RTKES_WaitingForL2SVsAtRover);
                Add(RTKErrorStatus.WaitingForL2BaseData, RTKErrorStatusProxy.RTKES_WaitingForL2BaseData);
                Add(RTKErrorStatus.PdopExceedsMask, RTKErrorStatusProxy.RTKES_PDOPExceedsMask);
                Add(RTKErrorStatus.RmsExceedsLimit, RTKErrorStatusProxy.RTKES_RMSExceedsLimit);
                Add(RTKErrorStatus.LessThan5Svs, RTKErrorStatusProxy.RTKES_LessThan5SVs);
                Add(RTKErrorStatus.InsufficientAveraging, RTKErrorStatusProxy.RTKES_InsufficientAveraging);
                Add(RTKErrorStatus.InsufficientL2Measurement, RTKErrorStatusProxy.RTKES_InsufficientL2Measurement);
                Add(RTKErrorStatus.NoRtxOffshore, RTKErrorStatusProxy.RTKES_NoRTXOffshore);
                Add(RTKErrorStatus.ImuError, RTKErrorStatusProxy.RTKES_ImuError);
                Add(RTKErrorStatus.ImuExcessiveBias, RTKErrorStatusProxy.RTKES_ImuExcessiveBias);
            }
        }

        /// <summary>
        /// Only two progress states are paired, so RTK progress observations can map back just
        /// RtkAvailable and RtxAvailable.
        /// </summary>
        private class RtkProgressStatusMap : MappingTable<RtkProgressStatusMap, RTKProgressStatus, RTKProgressStatusProxy>
        {
            protected override void Fill()
            {
                Add(RTKProgressStatus.RtkAvailable, RTKProgressStatusProxy.RTKProgressStatus_RtkAvailable);
                Add(RTKProgressStatus.RtxAvailable, RTKProgressStatusProxy.RTKProgressStatus_RtxAvailable);
            }
        }

        /// <summary>
        /// Builds a fresh container with one managed observation for each recognised proxy
        /// observation, in the order the proxy yields them. Observations of any type not handled by
        /// the switch are skipped without error, so an input with none of those types gives an
        /// empty container.
        /// </summary>
        public static ObservationContainer ConvertObservations(GNSSObservationContainerProxy observationContainerProxy)
        {
            // The argument is the container proxy; this call obtains its enumerable observation
            // list.
            var observations = observationContainerProxy.getObservations();
            var observationContainer = new ObservationContainer();

            foreach (var observation in observations)
            {
                // There is no default branch, so unknown observation types produce nothing rather
                // than failing.
                switch (observation.getObservationType())
                {
                    case GNSSObservationTypeProxy.OT_Coordinates:
                        // The static getter on IGNSSObservationProxy casts the generic observation
                        // to its typed proxy; it must match the type tested by the case label.
                        var coord = IGNSSObservationProxy.getCoordinateObservation(observation);
                        // Coordinates takes longitude first, then latitude, then height, so the
                        // getter order here matters.
                        observationContainer.Add(new CoordinateObservation(new Coordinates(coord.getCoordinates().getLongitude(),
                                                                                           coord.getCoordinates().getLatitude(),
                                                                                           coord.getCoordinates().getHeight())));
                        break;
                    case GNSSObservationTypeProxy.OT_GPSTime:
                        var gpsTimeObservation = IGNSSObservationProxy.getGPSTimeObservation(observation);
                        // The time value is treated as seconds counted from 1970-01-01 with
                        // DateTimeKind.Unspecified; for example 86400 gives 1970-01-02 00:00. The
                        // GPS-UTC offset is passed along unchanged and is not applied to the
                        // timestamp.
                        DateTime epoch = new DateTime(1970, 1, 1);
                        observationContainer.Add(new GpsTimeObservation(epoch.AddSeconds(gpsTimeObservation.getGPSTime()), gpsTimeObservation.getGPSUTCOffset()));
                        break;
                    case GNSSObservationTypeProxy.OT_SolutionType:
                        var solutionTypeObservation = IGNSSObservationProxy.getSolutionTypeObservation(observation);
                        // Reverse lookup from the proxy solution type to the managed SolutionType
                        // via SolutionTypeMap.
                        observationContainer.Add(new SolutionTypeObservation(SolutionTypeMap.Map.MapValueToKey(solutionTypeObservation.getSolutionType())));
                        break;
                    case GNSSObservationTypeProxy.OT_Precision:
                        var precisionObservation = IGNSSObservationProxy.getPrecisionObservation(observation);
                        // Horizontal and vertical precision are copied without any unit
                        // conversion.
                        observationContainer.Add(new PrecisionObservation(precisionObservation.getHorizontalPrecision(), precisionObservation.getVerticalPrecision()));
                        break;
                    case GNSSObservationTypeProxy.OT_CorrectionAge:
                        // The age arrives as seconds and becomes a TimeSpan, e.g. 2.5 becomes a
                        // TimeSpan of 2.5 seconds.
                        var age = TimeSpan.FromSeconds(IGNSSObservationProxy.getCorrectionAgeObservation(observation).getAge());
                        observationContainer.Add(new CorrectionAgeObservation(age));
                        break;
                    case GNSSObservationTypeProxy.OT_DilutionOfPrecision:
                        var dopObs = IGNSSObservationProxy.getDilutionOfPrecisionObservation(observation);
                        // Only HDOP, VDOP and PDOP are carried; the extended case below adds GDOP
                        // and TDOP.
                        observationContainer.Add(new DilutionOfPrecisionObservation(dopObs.getHDOP(), dopObs.getVDOP(), dopObs.getPDOP()));
                        break;
                    case GNSSObservationTypeProxy.OT_Epoch:
                        var epochObservation = IGNSSObservationProxy.getEpochObservation(observation);
                        // The epoch value is passed straight through without conversion.
                        observationContainer.Add(new EpochObservation(epochObservation.getEpoch()));
                        break;
                    case GNSSObservationTypeProxy.OT_ExtendedDilutionOfPrecision:
                        var extDopObs = IGNSSObservationProxy.getExtendedDilutionOfPrecisionObservation(observation);
                        // Arguments follow the constructor order HDOP, VDOP, PDOP, GDOP, TDOP.
                        observationContainer.Add(new ExtendedDilutionOfPrecisionObservation(extDopObs.getHDOP(), extDopObs.getVDOP(), extDopObs.getPDOP(), extDopObs.getGDOP(), extDopObs.getTDOP()));
                        break;
                    case GNSSObservationTypeProxy.OT_ReferenceSystem:
                        var refSystemObs = IGNSSObservationProxy.getReferenceSystemObservation(observation);
                        // All reference system fields are copied as-is except the tectonic plate,
                        // which goes through TectonicPlateTypeMap with the same reverse lookup as
                        // the nested maps.
                        observationContainer.Add(new ReferenceSystemObservation(
                            refSystemObs.getReferenceSystem().getId(),
                            refSystemObs.getReferenceSystem().getName(),
                            refSystemObs.getReferenceSystem().getEpoch(),
                            refSystemObs.getReferenceSystem().getGlobalEpsgId(),
                            refSystemObs.getReferenceSystem().getISOId(),
                            TectonicPlateTypeMap.Map.MapValueToKey(refSystemObs.getReferenceSystem().getTectonicPlate())));
                        break;
                    case GNSSObservationTypeProxy.OT_RMS:
                        var rmsObs = IGNSSObservationProxy.getRMSObservation(observation);
                        // The RMS value is copied unchanged.
                        observationContainer.Add(new RmsObservation(rmsObs.getRMS()));
                        break;
                    case GNSSObservationTypeProxy.OT_RatioAtInitialization:
                        var ratioAtInitializationObs = IGNSSObservationProxy.getRatioAtInitializationObservation(observation);
                        // The ratio at initialisation is copied unchanged.
                        observationContainer.Add(new RatioAtInitializationObservation(ratioAtInitializationObs.getRatio()));
                        break;
                    case GNSSObservationTypeProxy.OT_RTKStatus:
                        var rtkStatusObs = IGNSSObservationProxy.getRTKStatusObservation(observation);
                        // Only the error status of the RTK status proxy is read and mapped through
                        // RtkErrorStatusMap.
                        observationContainer.Add(new RtkStatusObservation(RtkErrorStatusMap.Map.MapValueToKey(rtkStatusObs.getRTKErrorStatus())));
                        break;
                    case GNSSObservationTypeProxy.OT_Satellites:
                        var satsObs = IGNSSObservationProxy.getSatellitesObservation(observation);
                        // Only the satellite count is carried over.
                        observationContainer.Add(new SatellitesObservation(satsObs.getNumberOfSatellites()));
                        break;
                    case GNSSObservationTypeProxy.OT_GroundCoordinate:
                        var coordinateObservation = IGNSSObservationProxy.getGroundCoordinateObservation(observation);
                        // Built the same way as OT_Coordinates, in longitude, latitude, height
                        // order, but kept as a separate observation type.
                        observationContainer.Add(new GroundCoordinateObservation(new Coordinates(coordinateObservation.getCoordinates().getLongitude(),
                                                                                           coordinateObservation.getCoordinates().getLatitude(),
                                                                                           coordinateObservation.getCoordinates().getHeight())));
                        break;
                    case GNSSObservationTypeProxy.OT_GroundPrecision:
                        var groundPrecisionObservation = IGNSSObservationProxy.getGroundPrecisionObservation(observation);
                        // Ground precision is copied like ordinary precision, but as its own type.
                        observationContainer.Add(new GroundPrecisionObservation(groundPrecisionObservation.getHorizontalPrecision(), groundPrecisionObservation.getVerticalPrecision()));
                        break;
                    case GNSSObservationTypeProxy.OT_IMUAlignmentStatus:
                        var IMUObs = IGNSSObservationProxy.getIMUAlignmentStatusObservation(observation);
                        // Depends on ImuAlignmentStatusMap being able to map the proxy value; a
                        // failed lookup drops the whole update via onPositionUpdate's catch.
                        observationContainer.Add(new IMUAlignmentStatusObservation(ImuAlignmentStatusMap.Map.MapValueToKey(IMUObs.getIMUAlignmentStatus())));
                        break;
                    case GNSSObservationTypeProxy.OT_GNSSTilt:
                        var gSensTiltObs = IGNSSObservationProxy.getGNSSTiltObservation(observation);
                        // Pitch, roll and yaw are set through an object initializer, not a
                        // constructor, and are copied unchanged.
                        observationContainer.Add(new TiltObservation
                        {
                            Pitch = gSensTiltObs.getPitch(),
                            Roll = gSensTiltObs.getRoll(),
                            Yaw = gSensTiltObs.getYaw()
                        });
                        break;
                    case GNSSObservationTypeProxy.OT_TiltPrecision:
                        var gSensTiltPrecObs = IGNSSObservationProxy.getTiltPrecisionObservation(observation);
                        // Tilt precision values are copied one to one, matching the tilt
                        // observation above.
                        observationContainer.Add(new TiltPrecisionObservation
                        {
                            PitchPrecision = gSensTiltPrecObs.getPitchPrecision(),
                            RollPrecision = gSensTiltPrecObs.getRollPrecision(),
                            YawPrecision = gSensTiltPrecObs.getYawPrecision()
                        });
                        break;
                    case GNSSObservationTypeProxy.OT_MagneticDisturbance:
                        var gSensMagDistObs = IGNSSObservationProxy.getMagneticDisturbanceObservation(observation);
                        // Direction disturbance comes before strength disturbance in the
                        // constructor.
                        observationContainer.Add(new MagneticDisturbanceObservation(gSensMagDistObs.getMagneticDirectionDisturbance(), gSensMagDistObs.getMagneticStrengthDisturbance()));
                        break;
                    case GNSSObservationTypeProxy.OT_Velocity:
                        var velocityObservation = IGNSSObservationProxy.getVelocityObservation(observation);
                        // Heading, horizontal and vertical speed are passed in that order.
                        observationContainer.Add(new VelocityObservation(velocityObservation.getHeading(), velocityObservation.getHorizontal(), velocityObservation.getVertical()));
                        break;
                    case GNSSObservationTypeProxy.OT_VCV:
                        var vcvObservation = IGNSSObservationProxy.getVCVObservation(observation);
                        // Passes the six xx, xy, xz, yy, yz, zz terms row by row, followed by the
                        // unit variance.
                        observationContainer.Add(new VCVObservation(vcvObservation.getVCVxx(), vcvObservation.getVCVxy(), vcvObservation.getVCVxz(),
                                                                    vcvObservation.getVCVyy(), vcvObservation.getVCVyz(), vcvObservation.getVCVzz(),
                                                                    vcvObservation.getUnitVariance()));
                        break;
                    case GNSSObservationTypeProxy.OT_PositionSigma:
                        var positionSigmaObservation = IGNSSObservationProxy.getPositionSigmaObservation(observation);
                        // Argument order: north, east and height sigma, NE covariance, semi-major
                        // axis, semi-minor axis, orientation.
                        observationContainer.Add(new PositionSigmaObservation(positionSigmaObservation.getSigmaNorth(), positionSigmaObservation.getSigmaEast(),
                                                                              positionSigmaObservation.getSigmaHeight(), positionSigmaObservation.getCovarianceNE(),
                                                                              positionSigmaObservation.getSemiMajorAxis(), positionSigmaObservation.getSemiMinorAxis(),
                                                                              positionSigmaObservation.getOrientation()));
                        break;
                    case GNSSObservationTypeProxy.OT_RTXPositionType:
                        var rtxPositionTypeObservation = IGNSSObservationProxy.getRTXPositionTypeObservation(observation);
                        // Reverse lookup through RtxPositionTypeMap, so only the five PT_ values
                        // paired there can be mapped.
                        observationContainer.Add(new RTXPositionTypeObservation(RtxPositionTypeMap.Map.MapValueToKey(rtxPositionTypeObservation.getRTXPositionType())));
                        break;
                    case GNSSObservationTypeProxy.OT_RTXVelocity:
                        var rtxVelocityObservation = IGNSSObservationProxy.getRTXVelocityObservation(observation);
                        // X, Y and Z components are copied unchanged.
                        observationContainer.Add(new RTXVelocityObservation(rtxVelocityObservation.getX(), rtxVelocityObservation.getY(), rtxVelocityObservation.getZ()));
                        break;
                    case GNSSObservationTypeProxy.OT_GeoidUndulation:
                        var geoidUndulationObservation = IGNSSObservationProxy.getGeoidUndulationObservation(observation);
                        // The deviation is passed through, and the observation always carries the
                        // fixed source label "RTCM" regardless of the driver data.
                        observationContainer.Add(new GeoidUndulationObservation(geoidUndulationObservation.getDeviation(), "RTCM"));
                        break;
                    case GNSSObservationTypeProxy.OT_MotionState:
                        var motionStateObservation = IGNSSObservationProxy.getMotionStateObservation(observation);
                        // Uses the motion state map on PositioningMotionState, not a nested map of
                        // this class, with the same MapValueToKey direction.
                        observationContainer.Add(new MotionStateObservation(PositioningMotionState.MotionStateMap.Map.MapValueToKey(motionStateObservation.getState())));
                        break;
                    case GNSSObservationTypeProxy.OT_RTKProgressStatus:
                        var RTKProgressStatusObservation = IGNSSObservationProxy.getRTKProgressObservation(observation);
                        // Reverse lookup through RtkProgressStatusMap, which pairs only two
                        // states.
                        observationContainer.Add(new RtkProgressObservation(RtkProgressStatusMap.Map.MapValueToKey(RTKProgressStatusObservation.getRTKProgressStatus())));
                        break;
                }
            }
            // The container is returned before any coordinate transformation; onPositionUpdate
            // applies that afterwards.
            return observationContainer;
        }
    }
}
