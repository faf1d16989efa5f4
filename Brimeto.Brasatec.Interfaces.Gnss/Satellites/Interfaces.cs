using System;
using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.Gnss.Satellites
{
    public interface IBrasatecSatellites : IBrasatecInterface
    {
        event EventHandler<StreamingStateChangedEventArgs> StreamingStateChanged;
        StreamingState CurrentStreamingState { get; }
        IEnumerable<SatelliteMaskParameterType> ListSupportedSatelliteMaskParameterTypes();
        ISatelliteMaskParameter CreateSatelliteMaskParameter(SatelliteMaskParameterType satelliteMaskParameterType);
        SatelliteMask GetSatelliteMask();
        void SetSatelliteMask(SatelliteMask satelliteMask);
        void StartSatelliteStreaming();
        void StopSatelliteStreaming();
        void SetSatelliteEnabled(ISatellite satellite, bool enabled);
        event EventHandler<SatelliteUpdateEventArgs> SatellitesUpdate;
        bool IsSupported(SatelliteMaskParameterType saelliteMaskParameterType);
        IAsyncResult BeginGetSatelliteMask(AsyncCallback callback, object state);
        IAsyncResult BeginGetSatelliteMask(AsyncCallback callback);
        SatelliteMask EndGetSatelliteMask(IAsyncResult asyncResult);
        IAsyncResult BeginSetSatelliteMask(SatelliteMask satelliteMask, AsyncCallback callback, object state);
        IAsyncResult BeginSetSatelliteMask(SatelliteMask satelliteMask, AsyncCallback callback);
        void EndSetSatelliteMask(IAsyncResult asyncResult);
        IAsyncResult BeginStartSatelliteStreaming(AsyncCallback callback, object state);
        IAsyncResult BeginStartSatelliteStreaming(AsyncCallback callback);
        void EndStartSatelliteStreaming(IAsyncResult asyncResult);
        IAsyncResult BeginStopSatelliteStreaming(AsyncCallback callback, object state);
        IAsyncResult BeginStopSatelliteStreaming(AsyncCallback callback);
        void EndStopSatelliteStreaming(IAsyncResult asyncResult);
        IAsyncResult BeginSetSatelliteEnabled(ISatellite satellite, bool enabled, AsyncCallback callback, object state);
        IAsyncResult BeginSetSatelliteEnabled(ISatellite satellite, bool enabled, AsyncCallback callback);
        void EndSetSatelliteEnabled(IAsyncResult asyncResult);
        bool IsSupported(SatelliteType satelliteType);
        IEnumerable<SatelliteType> ListSupportedSatelliteTypes();
        void ResetSatelliteTracking();
        IAsyncResult BeginResetSatelliteTracking(AsyncCallback callback, object state);
        IAsyncResult BeginResetSatelliteTracking(AsyncCallback callback);
        void EndResetSatelliteTracking(IAsyncResult asyncResult);
    }

    public interface ISatellite
    {
        double Azimuth { get; set; }
        double Elevation { get; set; }
        bool Enabled { get; set; }
        int Number { get; set; }
        SatelliteType SatelliteType { get; set; }
        bool Used { get; set; }
        double SNR1 { get; set; }
        double SNR2 { get; set; }
        double SNR5 { get; set; }
        double SNR2C { get; set; }
        char SatelliteTypeChar { get; set; }
    }

    public interface ISatelliteContainer
    {
        void Add(ISatellite satellite);
        IEnumerable<ISatellite> Satellites { get; }
    }

    public interface ISatelliteMaskParameterMinElevation : ISatelliteMaskParameter
    {
        double MinElevationMinimum { get; }
        double MinElevationMaximum { get; }
        double MinElevation { get; set; }
    }

    public interface ISatelliteMaskParameterTrackBeiDou : ISatelliteMaskParameter
    {
        bool TrackBeiDou { get; set; }
    }

    public interface ISatelliteMaskParameterTrackGPS : ISatelliteMaskParameter
    {
        bool TrackGPS { get; set; }
    }

    public interface ISatelliteMaskParameterTrackGalileo : ISatelliteMaskParameter
    {
        bool TrackGalileo { get; set; }
    }

    public interface ISatelliteMaskParameterTrackGlonass : ISatelliteMaskParameter
    {
        bool TrackGlonass { get; set; }
    }

    public interface ISatelliteMaskParameterTrackIRNSS : ISatelliteMaskParameter
    {
        bool TrackIRNSS { get; set; }
    }

    public interface ISatelliteMaskParameterTrackL2C : ISatelliteMaskParameter
    {
        bool TrackL2C { get; set; }
    }

    public interface ISatelliteMaskParameterTrackL5 : ISatelliteMaskParameter
    {
        bool TrackL5 { get; set; }
    }

    public interface ISatelliteMaskParameterTrackQZSS : ISatelliteMaskParameter
    {
        bool TrackQZSS { get; set; }
    }

    public interface ISatelliteMaskParameterTrackSBAS : ISatelliteMaskParameter
    {
        bool TrackSBAS { get; set; }
    }

    public interface ISatelliteMaskParameter
    {
        SatelliteMaskParameterType Type { get; }
    }
}
