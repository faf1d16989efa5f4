/*
 * Runs a simulated RTK receiver on top of a MockSensor: the constructor hooks the sensor
 * simulator's events, keeping the latest reported coordinate and relaying reference-station
 * updates to the base class. Callers walk a chain of capability queries, from link parameter types
 * to correction source types to RTK features, and then use the factory methods to build the
 * matching settings objects. Correction sources for VRS and radio base receive the coordinate
 * cached from observations. StartSurvey stores the settings that SurveySettings later returns, and
 * the survey methods call into the simulator as SurveyState changes.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Driver.MockGnss;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace BuildInfo
{
    /// <summary>
    /// Simulated RTK driver: answers capability queries with fixed lists, builds settings objects
    /// filled with sample data, and moves SurveyState through Converging (then CollectingBaseData
    /// with the external-correction link), InSurvey, Ending and Idle while driving the sensor's
    /// simulator.
    /// </summary>
    internal class MockRtkDriver : BrasatecRtkBase
    {
        /// <summary>
        /// The sensor is shared by every operation; many public methods first call its
        /// ThrowSensorErrors so a simulated fault surfaces before any state changes.
        /// </summary>
        private readonly MockSensor m_Sensor;
        /// <summary>
        /// Stays null until a StartSurvey call finishes, because it is only assigned on that
        /// method's last line; EndSurvey and CancelStartSurvey do not clear it.
        /// </summary>
        private SurveySettings m_SurveySettings;
        /// <summary>
        /// Written by the observation handler and read by CreateCorrectionDataSource for the VRS
        /// and radio base sources.
        /// </summary>
        private Coordinates m_Coordinate;

        /// <summary>
        /// Ctor
        /// </summary>
        /// <param name="sensor"></param>
        public MockRtkDriver(MockSensor sensor)
        {
            m_Sensor = sensor;
            // Both handlers are attached once here, so simulator events reach this driver from
            // construction onward.
            m_Sensor.Simulator.NewReferenceStationUpdate += OnReferenceStationUpdateEvent;
            m_Sensor.Simulator.NewPositioningObservations += OnNewPositioningObservations;

            // Until the first coordinate observation arrives, any VRS or radio base source is
            // created with the origin (0, 0, 0).
            m_Coordinate = new Coordinates(0,0,0);
        }

        private void OnNewPositioningObservations(object sender, PositioningObservationEventArgs e)
        {
            // Observation sets without a coordinate leave the previously cached value unchanged.
            if (e.GetObservations().HasObservation<ICoordinateObservation>(ObservationType.Coordinate))
            {
                m_Coordinate = e.GetObservations().GetObservation<ICoordinateObservation>(ObservationType.Coordinate).Coordinates;
            }
        }

        private void OnReferenceStationUpdateEvent(object sender, ReferenceStationUpdateEventArgs e)
        {
           // Passes the simulator's update unchanged to the base class's OnReferenceStationUpdate,
           // reusing the same sender and arguments.
           OnReferenceStationUpdate(sender, e);
        }

        /// <summary>
        /// Survey Settings
        /// </summary>
        public override SurveySettings SurveySettings
        {
            get { return m_SurveySettings; }
        }


        #region Publics

        /// <summary>
        /// Returns a container of all linkparametertypes that are supported by the driver
        /// </summary>
        /// <returns></returns>
        public override IEnumerable<LinkParameterType> ListSupportedLinkParameterTypes()
        {
            // Because this method is an iterator, ThrowSensorErrors only runs when enumeration
            // starts, not when the method is called.
            m_Sensor.ThrowSensorErrors();

            yield return LinkParameterType.BluetoothModemSettings;
            yield return LinkParameterType.ControllerInternetSettings;
            yield return LinkParameterType.ControllerModemSettings;
            yield return LinkParameterType.ExternalRadioSettings;
            yield return LinkParameterType.InternalInternetSettings;
            yield return LinkParameterType.InternalModemSettings;
            yield return LinkParameterType.InternalRadioSettings;
            yield return LinkParameterType.RTXSatelliteSettings;
            // ExternalCorrectionData has no case in ListSupportedCorrectionDataSourceTypes, so if
            // IsSupported accepts it, the default branch there gives an empty sequence.
            yield return LinkParameterType.ExternalCorrectionData;
        }

        /// <summary>
        /// Returns a container of all correctionsources that are supported by the driver
        /// </summary>
        /// <param name="linkParameterType"></param>
        /// <returns></returns>
        public override IEnumerable<CorrectionDataSourceType> ListSupportedCorrectionDataSourceTypes(
            LinkParameterType linkParameterType)
        {
            // This is also an iterator, so the sensor error check and the ArgumentException below
            // are deferred until the caller first enumerates the result.
            m_Sensor.ThrowSensorErrors();

            if (!IsSupported(linkParameterType))
            {
                throw new ArgumentException("Given link parameter type is not supported.", "link parameter type");
            }

            // Each link type maps to the correction sources that can run over it; for example,
            // ControllerInternetSettings yields two entries, NTRIPSettings and then
            // NTRIPWithVRSPositionSettings.
            switch (linkParameterType)
            {
                case LinkParameterType.InternalInternetSettings:
                    yield return CorrectionDataSourceType.NTRIPSettings;
                    break;
                case LinkParameterType.ControllerInternetSettings:
                    yield return CorrectionDataSourceType.NTRIPSettings;
                    yield return CorrectionDataSourceType.NTRIPWithVRSPositionSettings;
                    break;
                case LinkParameterType.InternalModemSettings:
                    yield return CorrectionDataSourceType.GSMInternal;
                    break;
                case LinkParameterType.BluetoothModemSettings:
                // The two modem links fall through to the same case and both offer only
                // GSMExternal.
                case LinkParameterType.ControllerModemSettings:
                    yield return CorrectionDataSourceType.GSMExternal;
                    break;
                case LinkParameterType.InternalRadioSettings:
                    yield return CorrectionDataSourceType.RadioRover;
                    break;
                case LinkParameterType.ExternalRadioSettings:
                    yield return CorrectionDataSourceType.RadioRover;
                    yield return CorrectionDataSourceType.RadioBase;
                    break;
                case LinkParameterType.RTXSatelliteSettings:
                    yield return CorrectionDataSourceType.RtxViaSatellite;
                    break;
                case LinkParameterType.PPPServiceSettings:
                    yield return CorrectionDataSourceType.PPPService;
                    break;
                default:
                    yield break;
            }
        }

        /// <summary>
        /// Returns a container of all RTK features that are supported by the driver
        /// </summary>
        /// <param name="correctionDataSourceType"></param>
        /// <returns></returns>
        public override IEnumerable<RtkFeatureType> ListSupportedRtkFeatureTypes(CorrectionDataSourceType correctionDataSourceType)
        {
            // No sensor error check happens here. The six sources in the first group yield three
            // features each; for example, RadioRover gives XFill, PPP and UserIdentification.
            // Every other source, including RadioBase, yields an empty sequence.
            switch (correctionDataSourceType)
            {
                case CorrectionDataSourceType.NTRIPSettings:
                case CorrectionDataSourceType.GSMInternal:
                case CorrectionDataSourceType.GSMExternal:
                case CorrectionDataSourceType.RadioRover:
                case CorrectionDataSourceType.NTRIPWithVRSPositionSettings:
                case CorrectionDataSourceType.DirectIPSettings:
                    yield return RtkFeatureType.XFill;
                    yield return RtkFeatureType.PPP;
                    yield return RtkFeatureType.UserIdentification;
                    break;
                case CorrectionDataSourceType.RtxViaIp:
                case CorrectionDataSourceType.RtxViaSatellite:
                case CorrectionDataSourceType.RadioBase:
                case CorrectionDataSourceType.AutoBaseCorrectionMultiplexer:
                case CorrectionDataSourceType.AutoRoverCorrectionMultiplexer:
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Creates a linkparameter for the given linkparameter type
        /// </summary>
        /// <param name="linkParameterType"></param>
        /// <returns></returns>
        public override ILinkParameter CreateLinkParameter(LinkParameterType linkParameterType)
        {
            // This method is not an iterator, so an unsupported type throws as soon as the method
            // is called.
            if (!IsSupported(linkParameterType))
            {
                throw new ArgumentException("Given link parameter type is not supported.", "link parameter type");
            }

            switch (linkParameterType)
            {
                case LinkParameterType.InternalInternetSettings:
                    return new LinkParameterInternalInternetSettings();
                case LinkParameterType.ControllerInternetSettings:
                    // The controller internet link is given an action that does nothing.
                    return new LinkParameterControllerInternetSettings(() => { });
                case LinkParameterType.InternalModemSettings:
                    return new LinkParameterInternalModemSettings();
                case LinkParameterType.BluetoothModemSettings:
                    // The method group is passed as a delegate, so the link parameter can fetch
                    // the device list when it needs it.
                    return new LinkParameterBluetoothModemSettings(GetBluetoothDeviceListContainer);
                case LinkParameterType.ControllerModemSettings:
                    return new LinkParameterControllerModemSettings();
                case LinkParameterType.InternalRadioSettings:
                    // Which GetRadioChannels overload binds depends on the constructor's delegate
                    // parameter type; the two overloads differ only in the channel id they return
                    // (2 or 1).
                    return new LinkParameterInternalRadioSettings(GetRadioChannels);
                case LinkParameterType.ExternalRadioSettings:
                    return new LinkParameterExternalRadioSettings(GetRadioChannels);
                case LinkParameterType.InternalBluetoothSettings:
                    return new LinkParameterInternalBluetoothSettings(); 
                case LinkParameterType.RTXSatelliteSettings:
                    return new LinkParameterRTXSatelliteSettings();
                case LinkParameterType.ExternalCorrectionData:
                    // The receiver reports each chunk of correction data it is given.
                    return new LinkParameterExternalCorrectionDataSettings((data, length) => OnRtkDataReceived(length), () => { });
                // Reached by any type that passes IsSupported but has no case above.
                default:
                    throw new ArgumentException("Invalid link parameter type.", "link parameter type");
            }
        }

        /// <summary>
        /// Builds a new list on every call, holding a single fixed device.
        /// </summary>
        private BluetoothDeviceListContainer GetBluetoothDeviceListContainer()
        {
            List<IBluetoothDevice> devices = new List<IBluetoothDevice>();
            string deviceId = "0815";
            string deviceName = "BrimetoMockMobilePhone";
            devices.Add(new BluetoothDevice(deviceId, deviceName));

            return new BluetoothDeviceListContainer(devices);
        }

        /// <summary>
        /// Returns one hopping channel with id 2 at frequency 99.99.
        /// </summary>
        private IEnumerable<IRadioChannel> GetRadioChannels()
        {
            var channels = new List<IRadioChannel>();
            bool hopping = true;
            int id = 2;
            double frequency = 99.99;
            channels.Add(new RadioChannel(id, frequency, hopping));

            return channels;
        }

        /// <summary>
        /// The serial settings are ignored; the result is one hopping channel with id 1 at
        /// frequency 99.99.
        /// </summary>
        private IEnumerable<IRadioChannel> GetRadioChannels(int port, int baudRate, int dataBits, int stopBits, Parity parity)
        {
            var channels = new List<IRadioChannel>();
            bool hopping = true;
            int id = 1;
            double frequency = 99.99;
            channels.Add(new RadioChannel(id, frequency, hopping));

            return channels;
        }

        /// <summary>
        /// Creates a RTK freature for the given freatureType. Can be a XFill, PPP or UserIDentification
        /// feature
        /// </summary>
        /// <param name="rtkFeatureType"></param>
        /// <returns></returns>
        public override IRtkFeature CreateRtkFeature(RtkFeatureType rtkFeatureType)
        {
            // Any feature type other than these three leaves the switch and reaches the
            // ArgumentException.
            switch (rtkFeatureType)
            {
                case RtkFeatureType.XFill:
                    return new RtkFeatureXFill();
                case RtkFeatureType.PPP:
                    return new RtkFeaturePPP();
                case RtkFeatureType.UserIdentification:
                    return new RtkFeatureUserIdentification();
            }
            throw new ArgumentException("The given RTK feature type is not supported.", "Rtk feature type");
        }
        #endregion


        /// <summary>
        /// Start a survey with the given survey settings.
        /// </summary>
        /// <param name="settings">survey settings</param>
        public override void StartSurvey(SurveySettings settings)
        {
            if (settings == null)
                throw new ArgumentNullException("Settings");

            m_Sensor.ThrowSensorErrors();

            // The state moves forward synchronously: Converging, then CollectingBaseData only for
            // the external-correction link, then InSurvey, all before this method returns.
            SurveyState = Brimeto.Brasatec.Interfaces.Gnss.Rtk.SurveyState.Converging;

            // Only NTRIP settings are checked; other source types skip the mount point step.
            var corrSource = settings.CorrectionDataSource as CorrectionDataSourceNTRIPSettings;
            if (corrSource != null)
            {
                if (string.IsNullOrEmpty(corrSource.MountPoint))
                {
                    // When no mount point was chosen, the source is given a callback that supplies
                    // the mock mount point list for the "ITRF_2008" name.
                    corrSource.RequestMountPoint(() => MockMountpointList.MountPointLists("ITRF_2008"));
                }
            }

            // With the external-correction link, base data comes from the caller while the station is set.
            if (settings.LinkParameter is LinkParameterExternalCorrectionDataSettings)
                SurveyState = Brimeto.Brasatec.Interfaces.Gnss.Rtk.SurveyState.CollectingBaseData;

            // The reference station is named after the correction source type's enum name; a
            // RadioRover source, for example, gives "RadioRover".
            m_Sensor.Simulator.SetReferenceStation(settings.CorrectionDataSource.Type.ToString());

            SurveyState = Brimeto.Brasatec.Interfaces.Gnss.Rtk.SurveyState.InSurvey;
            // The settings are stored last, so if SetReferenceStation throws, SurveySettings keeps
            // its previous value and SurveyState stays at Converging or CollectingBaseData.
            m_SurveySettings = settings;
        }

        /// <summary>
        /// This method cancels the StartSurvey method, which would be blocking
        /// </summary>
        public override void CancelStartSurvey()
        {
            // Unless ThrowSensorErrors throws first, this method ends by throwing
            // OperationCanceledException after the state has returned to Idle, so callers must
            // expect that exception on every call.
            m_Sensor.ThrowSensorErrors();

            SurveyState = Brimeto.Brasatec.Interfaces.Gnss.Rtk.SurveyState.Ending;
            // The simulator's calibration request is processed while the state is Ending, before
            // it drops to Idle.
            m_Sensor.Simulator.ProcessCalibrationRequest();
            SurveyState = Brimeto.Brasatec.Interfaces.Gnss.Rtk.SurveyState.Idle;

            // Raise exception. 
            throw new Brimeto.Brasatec.OperationCanceledException("Start survey was canceled.");
        }

        /// <summary>
        /// Ends the current RTK survey.
        /// </summary>
        public override void EndSurvey()
        {
            // The stored survey settings are kept, so SurveySettings still returns them after the
            // survey ends.
            m_Sensor.ThrowSensorErrors();

            SurveyState = Brimeto.Brasatec.Interfaces.Gnss.Rtk.SurveyState.Ending;
            m_Sensor.Simulator.EndSurvey();
            SurveyState = Brimeto.Brasatec.Interfaces.Gnss.Rtk.SurveyState.Idle;
        }

        /// <summary>
        /// Disconnect the correction data source
        /// </summary>
        /// <param name="linkParameterType"></param>
        public override void DisconnectCorrectionSource(LinkParameterType linkParameterType)
        {
            // No implementation needed here.
        }


        /// <summary>
        /// Creates a specialized CorrectionSource based on the given CorrectionSource type
        /// </summary>
        /// <param name="correctionDataSourceType"></param>
        /// <returns></returns>
        public override ICorrectionDataSource CreateCorrectionDataSource(CorrectionDataSourceType correctionDataSourceType)
        {
            // Internet and GSM sources are offered the NTRIP format list (RtcmV3Msm, CmrX, Rtx),
            // and radio sources the radio list. VRS and radio base sources get the coordinate
            // object cached at creation; later reassignments of m_Coordinate do not replace it.
            switch (correctionDataSourceType)
            {
                case CorrectionDataSourceType.NTRIPSettings:
                    return new CorrectionDataSourceNTRIPSettings(GetCorrectionDataSourceNtrip());
                case CorrectionDataSourceType.NTRIPWithVRSPositionSettings:
                    return new CorrectionDataSourceNTRIPWithVRSPositionSettings(GetCorrectionDataSourceNtrip(), m_Coordinate);
                case CorrectionDataSourceType.GSMInternal:
                    return new CorrectionDataSourceGSMInternalSettings(GetCorrectionDataSourceNtrip());
                case CorrectionDataSourceType.GSMExternal:
                    return new CorrectionDataSourceGSMExternalSettings(GetCorrectionDataSourceNtrip());
                case CorrectionDataSourceType.RadioRover:
                    return new CorrectionDataSourceRadioRoverSettings(GetCorrectionDataSourceRadio());
                case CorrectionDataSourceType.RadioBase:
                    return new CorrectionDataSourceRadioBaseSettings(GetCorrectionDataSourceRadio()) { Coordinates = m_Coordinate};
                case CorrectionDataSourceType.RtxViaSatellite:
                    return new CorrectionDataSourceRtxViaSatelliteSettings();
                case CorrectionDataSourceType.RtxViaIp:
                    return new CorrectionDataSourceRtxViaIpSettings();
                case CorrectionDataSourceType.PPPService:
                    return new CorrectionDataSourcePPPServiceSettings();
                default:
                    // RadioBase and the other listed types are handled; any other type, such as
                    // DirectIPSettings or the multiplexer types, throws here.
                    throw new ArgumentException("Invalid correction data source type","Correction data source type");
            }
        }

        /// <summary>
        /// Returns the CorrectionDataFormat objects offered for internet and modem correction sources.
        /// </summary>
        /// <returns></returns>
        private IEnumerable<CorrectionDataFormat> GetCorrectionDataSourceNtrip()
        {
            // As an iterator, this yields the formats lazily, and each enumeration starts again
            // from the first format.
            yield return CorrectionDataFormat.RtcmV3Msm;
            yield return CorrectionDataFormat.CmrX;
            yield return CorrectionDataFormat.Rtx;
        }

        /// <summary>
        /// Offers the six formats used by the radio rover and radio base sources, in this order.
        /// </summary>
        private IEnumerable<CorrectionDataFormat> GetCorrectionDataSourceRadio()
        {
            yield return CorrectionDataFormat.RtcmV2;
            yield return CorrectionDataFormat.RtcmV3;
            yield return CorrectionDataFormat.CmrPlus;
            yield return CorrectionDataFormat.Cmr;
            yield return CorrectionDataFormat.Trimtalk;
            yield return CorrectionDataFormat.TrimMark3;
        }


        /// <summary>
        /// Datum mivimextion and vertical adjustment are reported as unsupported, and the
        /// matching factory methods return null.
        /// </summary>
        public override bool IsDatumMivimextionSupported()
        {
            return false;
        }

        public override IDatumMivimextionTimeDependent CreateDatumMivimextion(bool useLocalSettings)
        {
            // The useLocalSettings flag has no effect; the result is null in every case.
            return null;
        }

        public override bool IsVerticalAdjustmentSupported()
        {
            return false;
        }

        public override IVerticalAdjustment CreateVerticalAdjustment(bool useLocalSettings)
        {
            // As with CreateDatumMivimextion, useLocalSettings is ignored and null is returned.
            return null;
        }

     }




}
