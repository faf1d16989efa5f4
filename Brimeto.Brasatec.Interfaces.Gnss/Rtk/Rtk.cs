using System;
using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.Gnss.Rtk
{
    /// <summary>The link and the correction source with which an RTK survey starts.</summary>
    public class SurveySettings
    {
        public SurveySettings(ILinkParameter linkParameter, ICorrectionDataSource correctionDataSource)
        {
            LinkParameter = linkParameter;
            CorrectionDataSource = correctionDataSource;
        }

        public ILinkParameter LinkParameter { get; private set; }

        public ICorrectionDataSource CorrectionDataSource { get; private set; }

        /// <summary>The RTK features the survey starts with; empty unless added.</summary>
        public IList<IRtkFeature> Features { get; } = new List<IRtkFeature>();

        /// <summary>The datum mivimextion applied to the coordinates, or null.</summary>
        public IDatumMivimextionTimeDependent DatumMivimextion { get; set; }

        /// <summary>The vertical adjustment applied to the heights, or null.</summary>
        public IVerticalAdjustment VerticalAdjustment { get; set; }
    }

    /// <summary>A time-dependent datum mivimextion that a survey can apply.</summary>
    public interface IDatumMivimextionTimeDependent
    {
    }

    /// <summary>A vertical adjustment that a survey can apply.</summary>
    public interface IVerticalAdjustment
    {
    }

    /// <summary>The reference station whose corrections the rover receives.</summary>
    public class ReferenceStation
    {
        public ReferenceStation(Coordinates coordinates, string name, int id, double antennaHeight, AdvancedBaseData advancedBaseData)
        {
            Coordinates = coordinates;
            Name = name;
            ID = id;
            AntennaHeight = antennaHeight;
            AdvancedBaseData = advancedBaseData;
        }

        public Coordinates Coordinates { get; private set; }

        public string Name { get; private set; }

        public int ID { get; private set; }

        public double AntennaHeight { get; private set; }

        /// <summary>Further data of the base, or null when it sends none.</summary>
        public AdvancedBaseData AdvancedBaseData { get; private set; }
    }

    public class AdvancedBaseData
    {
        public AdvancedBaseData(string code, int antennaId)
        {
            Code = code;
            AntennaId = antennaId;
        }

        public string Code { get; private set; }

        public int AntennaId { get; private set; }
    }

    /// <summary>Datum parameters that an RTCM correction stream announces.</summary>
    public class DatumRtcmParameters
    {
        public int MessageNumber { get; set; }
        public int SourceNameCounter { get; set; }
        public string SourceName { get; set; }
        public string SourceKey { get; set; }
        public int TargetNameCounter { get; set; }
        public string TargetName { get; set; }
        public string TargetKey { get; set; }
        public int SystemIDNumber { get; set; }
        public int InvolvedMivimextionMessages { get; set; }
        public int PlateNumber { get; set; }
        public RtcmDatumCalculationType ComputationIndicator { get; set; }
        public RtcmHeightIndicationType HeightIndicator { get; set; }
        public double ValidAreaLatOrigin { get; set; }
        public double ValidAreaLongOrigin { get; set; }
        public double ValidAreaLatExtents { get; set; }
        public double ValidAreaLongExtents { get; set; }
        public double DX { get; set; }
        public double DY { get; set; }
        public double DZ { get; set; }
        public double RX { get; set; }
        public double RY { get; set; }
        public double RZ { get; set; }
        public double SF { get; set; }
        public double MoloBadekasX { get; set; }
        public double MoloBadekasY { get; set; }
        public double MoloBadekasZ { get; set; }
        public double SourceSemiMajorAxis { get; set; }
        public double SourceSemiMinorAxis { get; set; }
        public double TargetSemiMajorAxis { get; set; }
        public double TargetSemiMinorAxis { get; set; }
        public int Horz7PQualityIndicator { get; set; }
        public int Vert7PQualityIndicator { get; set; }
    }

    /// <summary>The Bluetooth devices a receiver found.</summary>
    public class BluetoothDeviceListContainer
    {
        public BluetoothDeviceListContainer(IEnumerable<IBluetoothDevice> devices)
        {
            Devices = devices;
        }

        public IEnumerable<IBluetoothDevice> Devices { get; private set; }
    }

    /// <summary>State of the xFill feature. The three states are the only instances.</summary>
    public sealed class XFillState
    {
        public static readonly XFillState NotReady = new XFillState("NotReady");
        public static readonly XFillState Ready = new XFillState("Ready");
        public static readonly XFillState Running = new XFillState("Running");

        private readonly string name;

        private XFillState(string name)
        {
            this.name = name;
        }

        public override string ToString()
        {
            return name;
        }
    }

    /// <summary>State of the xFill RTX feature. The three states are the only instances.</summary>
    public sealed class XFillRTXState
    {
        public static readonly XFillRTXState NotReady = new XFillRTXState("NotReady");
        public static readonly XFillRTXState Ready = new XFillRTXState("Ready");
        public static readonly XFillRTXState Running = new XFillRTXState("Running");

        private readonly string name;

        private XFillRTXState(string name)
        {
            this.name = name;
        }

        public override string ToString()
        {
            return name;
        }
    }

    public class SurveyStateChangedEventArgs : EventArgs
    {
        public SurveyStateChangedEventArgs(SurveyState surveyState)
        {
            SurveyState = surveyState;
        }

        public SurveyState SurveyState { get; private set; }
    }

    public class ReferenceStationUpdateEventArgs : EventArgs
    {
        public ReferenceStationUpdateEventArgs(ReferenceStation referenceStation)
        {
            ReferenceStation = referenceStation;
        }

        public ReferenceStation ReferenceStation { get; private set; }
    }

    public class XFillStateChangedEventArgs : EventArgs
    {
        public XFillStateChangedEventArgs(XFillState state)
        {
            State = state;
        }

        public XFillState State { get; private set; }
    }

    public class XFillRTXStateChangedEventArgs : EventArgs
    {
        public XFillRTXStateChangedEventArgs(XFillRTXState state)
        {
            State = state;
        }

        public XFillRTXState State { get; private set; }
    }

    public class DatumRtcmParametersEventArgs : EventArgs
    {
        public DatumRtcmParametersEventArgs(DatumRtcmParameters parameters)
        {
            Parameters = parameters;
        }

        public DatumRtcmParameters Parameters { get; private set; }
    }

    public class DatumRtcmGridResidualsEventArgs : EventArgs
    {
        public DatumRtcmGridResidualsEventArgs(IDatumRtcmGridResiduals gridResiduals)
        {
            GridResiduals = gridResiduals;
        }

        public IDatumRtcmGridResiduals GridResiduals { get; private set; }
    }

    /// <summary>Raised with the number of correction bytes received.</summary>
    public class CorrectionDataReceivedEventArgs : EventArgs
    {
        public CorrectionDataReceivedEventArgs(uint receivedBytes)
        {
            ReceivedBytes = receivedBytes;
        }

        public uint ReceivedBytes { get; private set; }
    }

    public class DialInStatusChangedEventArgs : EventArgs
    {
        public DialInStatusChangedEventArgs(GSMModemDialStatus status)
        {
            Status = status;
        }

        public GSMModemDialStatus Status { get; private set; }
    }

    public class NtripConnectionStatusChangedEventArgs : EventArgs
    {
        public NtripConnectionStatusChangedEventArgs(GPRSNtripStartStatus status)
        {
            Status = status;
        }

        public GPRSNtripStartStatus Status { get; private set; }
    }

    /// <summary>
    /// Asks the subscriber to pick a mount point. The source table is loaded only when the
    /// subscriber calls LoadMountPointSourceTable; it sets MountPoint, or Cancel.
    /// </summary>
    public class MountPointRequestedEventArgs : EventArgs
    {
        private readonly Func<IEnumerable<string[]>> loadSourceTable;

        public MountPointRequestedEventArgs(Func<IEnumerable<string[]>> loadSourceTable)
        {
            this.loadSourceTable = loadSourceTable;
        }

        public IEnumerable<string[]> LoadMountPointSourceTable()
        {
            return loadSourceTable();
        }

        public string MountPoint { get; set; }

        public bool Cancel { get; set; }
    }

    public enum SurveyState
    {
        Undefined,
        NotRunning,
        Stopped = NotRunning,
        Idle = NotRunning,
        Starting,
        Running,
        Started = Running,
        InSurvey = Running,
        Converging,
        CollectingBaseData,
        LinkDown,
        Offline,
        Ending,
        Shutdown,
    }

    public enum GPRSNtripStartStatus
    {
    }

    public enum GSMModemDialStatus
    {
        Init,
        Prepare,
        CheckPin,
        CheckNetWork,
        Dialing,
        Connected,
        HangingUp,
    }

    public enum CorrectionDataFormat
    {
        Cmr,
        CompactMeasurementRecord = Cmr,
        CmrPlus,
        CompactMeasurementRecordPlus = CmrPlus,
        CmrX,
        RtcmV2,
        RtcmV3,
        RtcmV3Msm,
        Rtx,
        TrimMark3,
        Trimtalk,
    }

    /// <summary>The kinds of correction source; the second spellings are the same kinds.</summary>
    public enum CorrectionDataSourceType
    {
        NTRIP,
        NTRIPSettings = NTRIP,
        NtripService = NTRIP,
        NTRIPWithVRSPosition,
        NTripWithVRSPosition = NTRIPWithVRSPosition,
        NTRIPWithVRSPositionSettings = NTRIPWithVRSPosition,
        GSM,
        GSMInternal,
        GsmInternal = GSMInternal,
        GSMExternal,
        GsmExternal = GSMExternal,
        RadioBase,
        RadioRover,
        BluetoothRover,
        InternetBluetoothCorrectionDataSource = BluetoothRover,
        BluetoothBase,
        InternetBluetoothBaseStationCorrectionDataSource = BluetoothBase,
        DirectIP,
        DirectIPSettings = DirectIP,
        InternetIPServerCorrectionDataSource = DirectIP,
        DirectIPBase,
        InternetIPServerBaseStationCorrectionDataSource = DirectIPBase,
        BrimetoHub,
        RTXViaSatellite,
        RtxViaSatellite = RTXViaSatellite,
        RTXViaIP,
        RtxViaIp = RTXViaIP,
        PPP_Service,
        PPPService = PPP_Service,
        PPPServiceSource = PPP_Service,
        ExternalCorrectionData,
        ExternalCorrectionDataSource = ExternalCorrectionData,
        AutoBaseCorrectionMultiplexer,
        AutoRoverCorrectionMultiplexer,
        BrimetoRTXSource,
    }

    /// <summary>The kinds of correction link; the second spellings are the same kinds.</summary>
    public enum LinkParameterType
    {
        InternalInternet,
        InternalInternetSettings = InternalInternet,
        INTERNALROVERINTERNETSETTINGS = InternalInternet,
        ControllerInternet,
        ControllerInternetSettings = ControllerInternet,
        CONTROLLERINTERNET = ControllerInternet,
        Internet = ControllerInternet,
        InternalModem,
        InternalModemSettings = InternalModem,
        INTERNALMODEMSETTINGS = InternalModem,
        ControllerModem,
        ControllerModemSettings = ControllerModem,
        CONTROLLERMODEM = ControllerModem,
        BluetoothModem,
        BluetoothModemSettings = BluetoothModem,
        BLUETOOTHMODEM = BluetoothModem,
        InternalRadio,
        InternalRadioSettings = InternalRadio,
        RADIO = InternalRadio,
        ExternalRadio,
        ExternalRadioSettings = ExternalRadio,
        RADIOEXTERNALSETTINGS = ExternalRadio,
        InternalBluetooth,
        InternalBluetoothSettings = InternalBluetooth,
        INTERNALBLUETOOTHSETTINGS = InternalBluetooth,
        Satellite,
        SATELLITESETTINGS = Satellite,
        RTXSatellite,
        RTXSatelliteSettings = RTXSatellite,
        SATELLITESETTINGSRTX = RTXSatellite,
        ExternalCorrectionData,
        CORRECTIONDATAFROMEXTERNALORIGIN = ExternalCorrectionData,
        PPPServiceSettings,
    }

    public enum RtkFeatureType
    {
        XFill,
        XFILL = XFill,
        UserIdentification,
        USERIDENTIFICATION = UserIdentification,
        PPP_Service,
        PPP = PPP_Service,
    }

    public enum RTXDataStream
    {
        Auto,
        Red,
        Green,
        Blue,
    }

    public enum ReferenceFrameEpoch
    {
        Default,
        CustomEpoch,
    }

    public enum RtcmDatumCalculationType
    {
        DatumUnknown,
        ApproxSevenparam,
        ExactSevenparam,
        AbridgedMolo,
        BadekasMolo,
    }

    public enum RtcmHeightIndicationType
    {
        Geometric,
        WGS84Physical,
        UnknownGeoid,
        LocalPhysical,
    }

    /// <summary>The tectonic plate whose motion a time-dependent mivimextion applies; numbered as the
    /// mivimextion engine numbers them. Unknown (also spelled None) means no plate.</summary>
    public enum TectonicPlate
    {
        Unknown = 0,
        None = Unknown,
        AegeanSea = 1,
        Altiplano = 2,
        Amur = 3,
        Anatolia = 4,
        Antarctica = 5,
        Arabia = 6,
        Australia = 7,
        BalmoralReef = 8,
        BandaSea = 9,
        BirdsHead = 10,
        Burma = 11,
        Capricorn = 12,
        Caribbean = 13,
        Caroline = 14,
        Cocos = 15,
        ConwayReef = 16,
        Easter = 17,
        Eurasia = 18,
        Futuna = 19,
        Galapagos = 20,
        India = 21,
        JuanDeFuca = 22,
        JuanFernandez = 23,
        Kermadec = 24,
        Lwandle = 25,
        Macquarie = 26,
        Manus = 27,
        Maoke = 28,
        Mariana = 29,
        MoluccaSea = 30,
        Nazca = 31,
        NewHebrides = 32,
        Niuafoou = 33,
        NorthAmerica = 34,
        NorthAndes = 35,
        NorthBismarck = 36,
        Nubian = 37,
        Okhotsk = 38,
        Okinawa = 39,
        Pacific = 40,
        Panama = 41,
        PhilippineSea = 42,
        Rivera = 43,
        Sandwich = 44,
        Scotia = 45,
        Shetland = 46,
        SolomonSea = 47,
        Somalia = 48,
        SouthAmerica = 49,
        SouthBismarck = 50,
        Sunda = 51,
        Sur = 52,
        Timor = 53,
        Tonga = 54,
        Woodlark = 55,
        Yangtze = 56,
    }
}
