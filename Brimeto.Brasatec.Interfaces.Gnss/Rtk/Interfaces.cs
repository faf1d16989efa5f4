using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Connection;

namespace Brimeto.Brasatec.Interfaces.Gnss.Rtk
{
    public interface IBluetoothDevice
    {
        string Name { get; }
        string Address { get; }
    }

    public interface IBrasatecRtkSurvey : IBrasatecInterface
    {
        SurveySettings SurveySettings { get; }
        IEnumerable<LinkParameterType> ListSupportedLinkParameterTypes();
        IEnumerable<CorrectionDataSourceType> ListSupportedCorrectionDataSourceTypes(LinkParameterType linkParameterType);
        IEnumerable<RtkFeatureType> ListSupportedRtkFeatureTypes(CorrectionDataSourceType correctionDataSourceType);
        ILinkParameter CreateLinkParameter(LinkParameterType linkParameterType);
        ICorrectionDataSource CreateCorrectionDataSource(CorrectionDataSourceType correctionDataSourceType);
        IRtkFeature CreateRtkFeature(RtkFeatureType rtkFeatureType);
        event EventHandler<SurveyStateChangedEventArgs> SurveyStateChanged;
        event EventHandler<ReferenceStationUpdateEventArgs> ReferenceStationUpdated;
        event EventHandler<XFillStateChangedEventArgs> XFillStateChanged;
        event EventHandler<XFillRTXStateChangedEventArgs> XFillRTXStateChanged;
        event EventHandler<DatumRtcmParametersEventArgs> DatumRTCMParametersUpdate;
        event EventHandler<DatumRtcmGridResidualsEventArgs> DatumRTCMGridResidualsUpdate;
        event EventHandler<CorrectionDataReceivedEventArgs> DataReceived;
        SurveyState SurveyState { get; }
        XFillState XFillState { get; }
        XFillRTXState XFillRTXState { get; }
        bool IsSupported(LinkParameterType type);
        bool IsSupported(LinkParameterType linkParameterType, CorrectionDataSourceType correctionDataSourceType);
        bool IsSupported(CorrectionDataSourceType correctionDataSourceType, RtkFeatureType rtkFeatureType);
        bool IsDatumMivimextionSupported();
        IDatumMivimextionTimeDependent CreateDatumMivimextion(bool useLocalSettings);
        bool IsVerticalAdjustmentSupported();
        IVerticalAdjustment CreateVerticalAdjustment(bool useLocalSettings);
        void StartSurvey(SurveySettings settings);
        IAsyncResult BeginStartSurvey(SurveySettings surveySettings, AsyncCallback asyncCallback, object state);
        IAsyncResult BeginStartSurvey(SurveySettings surveySettings, AsyncCallback asyncCallback);
        void EndStartSurvey(IAsyncResult asyncResult);
        void CancelStartSurvey();
        IAsyncResult BeginCancelStartSurvey(AsyncCallback asyncCallback, object state);
        IAsyncResult BeginCancelStartSurvey(AsyncCallback asyncCallback);
        void EndCancelStartSurvey(IAsyncResult asyncResult);
        void EndSurvey();
        IAsyncResult BeginEndSurvey(AsyncCallback asyncCallback, object state);
        IAsyncResult BeginEndSurvey(AsyncCallback asyncCallback);
        void EndEndSurvey(IAsyncResult asyncResult);
        void DisconnectCorrectionSource(LinkParameterType linkParameterType);
        IAsyncResult BeginDisconnectCorrectionSource(LinkParameterType linkParameterType, AsyncCallback asyncCallback, object state);
        IAsyncResult BeginDisconnectCorrectionSource(LinkParameterType linkParameterType, AsyncCallback asyncCallback);
        void EndDisconnectCorrectionSource(IAsyncResult asyncResult);
    }

    public interface ICorrectionDataSourceAdvanced : ICorrectionDataSource
    {
        IEnumerable<CorrectionDataFormat> ListSupportedCorrectionDataFormats();
        CorrectionDataFormat DataFormat { get; set; }
    }

    public interface ICorrectionDataSourceBluetoothBaseSettings : ICorrectionDataSourceBluetoothSettings
    {
        Coordinates Coordinates { get; set; }
        string Name { get; set; }
        string Code { get; set; }
        short StationIndex { get; set; }
    }

    public interface ICorrectionDataSourceBluetoothRoverSettings : ICorrectionDataSourceBluetoothSettings
    {
        BluetoothDeviceListContainer LoadBluetoothDevices();
        IAsyncResult BeginLoadBluetoothDevices(AsyncCallback callback, object state);
        IAsyncResult BeginLoadBluetoothDevices(AsyncCallback callback);
        BluetoothDeviceListContainer EndLoadBluetoothDevices(IAsyncResult asyncResult);
        void ReconnectBluetoothDevice();
        IAsyncResult BeginReconnectBluetoothDevice(AsyncCallback callback, object state);
        IAsyncResult BeginReconnectBluetoothDevice(AsyncCallback callback);
        void EndReconnectBluetoothDevice(IAsyncResult asyncResult);
        string BluetoothAddress { get; set; }
        short BaseStationIndex { get; set; }
    }

    public interface ICorrectionDataSourceBluetoothSettings : ICorrectionDataSource
    {
        IEnumerable<CorrectionDataFormat> ListSupportedCorrectionDataFormats();
        CorrectionDataFormat DataFormat { get; set; }
    }

    public interface ICorrectionDataSourceBrimetoHubSettings : ICorrectionDataSource
    {
        event EventHandler<NtripConnectionStatusChangedEventArgs> ConnectionStatusChanged;
        bool UseLocalSettings { get; set; }
        bool UseRTXFallBack { get; set; }
        bool UseSBAS { get; set; }
        bool UseSurveyMonitor { get; set; }
    }

    public interface ICorrectionDataSourceDirectIPBaseSettings : ICorrectionDataSourceDirectIPSettings
    {
        Coordinates Coordinates { get; set; }
        string Name { get; set; }
        string Code { get; set; }
        short StationIndex { get; set; }
    }

    public interface ICorrectionDataSourceDirectIPSettings : ICorrectionDataSource
    {
        event EventHandler<NtripConnectionStatusChangedEventArgs> ConnectionStatusChanged;
        string ServerAddress { get; set; }
        int ServerPort { get; set; }
        IEnumerable<CorrectionDataFormat> ListSupportedCorrectionDataFormats();
        CorrectionDataFormat DataFormat { get; set; }
    }

    public interface ICorrectionDataSourceExternalCorrectionDataSettings : ICorrectionDataSource
    {
        IEnumerable<CorrectionDataFormat> ListSupportedCorrectionDataFormats();
        CorrectionDataFormat DataFormat { get; set; }
    }

    public interface ICorrectionDataSourceGSMBaseSettings : ICorrectionDataSourceAdvanced
    {
        event EventHandler<DialInStatusChangedEventArgs> DialInStatusChanged;
        string DialInitCommand { get; set; }
        string DialCommand { get; set; }
        string DialInNumber { get; set; }
    }

    public interface ICorrectionDataSourceGSMExternalSettings : ICorrectionDataSourceGSMBaseSettings
    {
        string HangUpCommand { get; set; }
    }

    public interface ICorrectionDataSourceGSMInternalSettings : ICorrectionDataSource
    {
        event EventHandler<DialInStatusChangedEventArgs> DialInStatusChanged;
        string DialInitCommand { get; set; }
        string DialCommand { get; set; }
        string DialInNumber { get; set; }
        IEnumerable<CorrectionDataFormat> ListSupportedCorrectionDataFormats();
        CorrectionDataFormat DataFormat { get; set; }
    }

    public interface ICorrectionDataSourceNTRIPSettings : ICorrectionDataSourceTCPSettings
    {
        event EventHandler<MountPointRequestedEventArgs> MountPointRequested;
        string User { get; set; }
        string Password { get; set; }
        string MountPoint { get; set; }
        string RequestMountPoint(Func<IEnumerable<string[]>> loadSourceTableDelegate);
    }

    public interface ICorrectionDataSourceNTRIPWithVRSPositionSettings : ICorrectionDataSourceNTRIPSettings
    {
        Coordinates Coordinates { get; set; }
    }

    public interface ICorrectionDataSourcePPPServiceSettings : ICorrectionDataSource
    {
        string Name { get; set; }
    }

    public interface ICorrectionDataSourceRadioBaseSettings : ICorrectionDataSourceRadioSettings
    {
        Coordinates Coordinates { get; set; }
        string Name { get; set; }
        string Code { get; set; }
        short StationIndex { get; set; }
    }

    public interface ICorrectionDataSourceRadioRoverSettings : ICorrectionDataSourceRadioSettings
    {
        short BaseStationIndex { get; set; }
    }

    public interface ICorrectionDataSourceRadioSettings : ICorrectionDataSource
    {
        IEnumerable<CorrectionDataFormat> ListSupportedCorrectionDataFormats();
        CorrectionDataFormat DataFormat { get; set; }
    }

    public interface ICorrectionDataSourceRtxViaIpSettings : ICorrectionDataSource
    {
        event EventHandler<NtripConnectionStatusChangedEventArgs> ConnectionStatusChanged;
        string ServerAddress { get; set; }
        int ServerPort { get; set; }
        IEnumerable<RTXDataStream> ListSupportedRTXDataStreams();
        RTXDataStream Stream { get; set; }
    }

    public interface ICorrectionDataSourceRtxViaSatelliteSettings : ICorrectionDataSource
    {
    }

    public interface ICorrectionDataSourceTCPSettings : ICorrectionDataSourceAdvanced
    {
        event EventHandler<NtripConnectionStatusChangedEventArgs> ConnectionStatusChanged;
        string ServerAddress { get; set; }
        int ServerPort { get; set; }
    }

    public interface IDatumRtcmGridResiduals
    {
        int MessageNumber { get; set; }
        int SystemIDNumber { get; set; }
        int HorizontalShiftIndicator { get; set; }
        int VerticalShiftIndicator { get; set; }
        double GridAreaLatOrigin { get; set; }
        double GridAreaLongOrigin { get; set; }
        double GridAreaLatSpacing { get; set; }
        double GridAreaLongSpacing { get; set; }
        double MeanLatOffset { get; set; }
        double MeanLongOffset { get; set; }
        double MeanAltOffset { get; set; }
        IEnumerable<double> LatOffsets { get; set; }
        IEnumerable<double> LongOffsets { get; set; }
        IEnumerable<double> AltOffsets { get; set; }
        int HorizontalInterpolationMethod { get; set; }
        int VerticalInterpolationMethod { get; set; }
        int HorizontalGridQualityIndicator { get; set; }
        int VerticalGridQualityIndicator { get; set; }
        int ModifiedJulianDate { get; set; }
    }

    public interface ILinkParameterBluetoothModemSettings : ILinkParameter
    {
        BluetoothDeviceListContainer LoadBluetoothDevices();
        IAsyncResult BeginLoadBluetoothDevices(AsyncCallback callback);
        IAsyncResult BeginLoadBluetoothDevices(AsyncCallback callback, object state);
        BluetoothDeviceListContainer EndLoadBluetoothDevices(IAsyncResult asyncResult);
        string BluetoothAddress { get; set; }
        string BluetoothPin { get; set; }
        string ModemPin { get; set; }
    }

    public interface ILinkParameterControllerInternetSettings : ILinkParameter
    {
        event EventHandler<EventArgs> ConnectionLost;
        bool IsReconnectSupported { get; }
        void ReconnectLink();
        IAsyncResult BeginReconnectLink(AsyncCallback asyncCallback, object state);
        IAsyncResult BeginReconnectLink(AsyncCallback asyncCallback);
        void EndReconnectLink(IAsyncResult asyncResult);
        ITCPCommunicator Communicator { get; set; }
    }

    public interface ILinkParameterControllerModemSettings : ILinkParameter
    {
        int Port { get; set; }
        string Pin { get; set; }
    }

    public interface ILinkParameterExternalCorrectionDataSettings : ILinkParameter
    {
        void InputCorrectionData(byte[] data);
        void InputCorrectionData(byte[] data, uint length);
        void ResetCorrectionData();
    }

    public interface ILinkParameterExternalRadioSettings : ILinkParameterRadioSettings
    {
        int Port { get; set; }
        int BaudRate { get; set; }
        int DataBits { get; set; }
        int StopBits { get; set; }
        Parity Parity { get; set; }
    }

    public interface ILinkParameterInternalBluetoothSettings : ILinkParameter
    {
    }

    public interface ILinkParameterInternalInternetSettings : ILinkParameter
    {
        string Pin { get; set; }
        string APN { get; set; }
        string User { get; set; }
        string Password { get; set; }
    }

    public interface ILinkParameterInternalModemSettings : ILinkParameter
    {
        string Pin { get; set; }
    }

    public interface ILinkParameterInternalRadioSettings : ILinkParameter
    {
        IEnumerable<IRadioChannel> ScanForChannels();
        int ChannelId { get; set; }
        IAsyncResult BeginScanForChannels(AsyncCallback asyncCallback);
        IAsyncResult BeginScanForChannels(AsyncCallback asyncCallback, object state);
        IEnumerable<IRadioChannel> EndScanForChannels(IAsyncResult asyncResult);
    }

    public interface ILinkParameterRTXSatelliteSettings : ILinkParameter
    {
    }

    public interface ILinkParameterRadioSettings : ILinkParameter
    {
        int ChannelId { get; set; }
        IAsyncResult BeginScanForChannels(AsyncCallback asyncCallback);
        IAsyncResult BeginScanForChannels(AsyncCallback asyncCallback, object state);
        IEnumerable<IRadioChannel> EndScanForChannels(IAsyncResult asyncResult);
        IEnumerable<IRadioChannel> ScanForChannels();
    }

    public interface ILinkParameterSatelliteSettings : ILinkParameter
    {
    }

    public interface IRadioChannel
    {
        int Id { get; }
        double Frequency { get; }
        bool InUse { get; set; }
        string ToString();
    }

    public interface IReferenceFrameDefinition
    {
        int ReferenceFrameId { get; set; }
        ReferenceFrameEpoch ReferenceFrameEpoch { get; set; }
        double Epoch { get; set; }
    }

    public interface IRtkFeaturePPP : IRtkFeature
    {
        string Name { get; set; }
    }

    public interface IRtkFeatureUserIdentification : IRtkFeature
    {
        string UserId { get; set; }
    }

    public interface IRtkFeatureXFill : IRtkFeature
    {
    }

    public interface ICorrectionDataSource
    {
        CorrectionDataSourceType Type { get; }
    }

    public interface ILinkParameter
    {
        LinkParameterType Type { get; }
    }

    public interface IRtkFeature
    {
        RtkFeatureType Type { get; }
    }
}
