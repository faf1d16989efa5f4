using System;
using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.Gnss.InertialNavigation
{
    public interface IBrasatecInertialNavigation : IBrasatecInterface
    {
        IAsyncResult BeginGetInertialNavigationMode(AsyncCallback callback, object state);
        IAsyncResult BeginGetInertialNavigationMode(AsyncCallback callback);
        InertialNavigationMode GetInertialNavigationMode();
        InertialNavigationMode EndGetInertialNavigationMode(IAsyncResult asyncResult);
        bool IsSupported(InertialNavigationMode mode);
        IAsyncResult BeginSetInertialNavigationMode(InertialNavigationMode mode, AsyncCallback callback, object state);
        IAsyncResult BeginSetInertialNavigationMode(InertialNavigationMode mode, AsyncCallback callback);
        void EndSetInertialNavigationMode(IAsyncResult asyncResult);
        void SetInertialNavigationMode(InertialNavigationMode mode);
        IEnumerable<InertialNavigationMode> ListSupportedInertialNavigationModes();
        CalibrationAgeInformation GetCalibrationAgeInformation();
        IAsyncResult BeginGetCalibrationAgeInformation(AsyncCallback asyncCallback, object state);
        IAsyncResult BeginGetCalibrationAgeInformation(AsyncCallback asyncCallback);
        CalibrationAgeInformation EndGetCalibrationAgeInformation(IAsyncResult asyncResult);
        void SetCalibrationAgeLimit(int calibrationAgeLimit);
        IAsyncResult BeginSetCalibrationAgeLimit(int calibrationAgeLimit, AsyncCallback callback, object state);
        IAsyncResult BeginSetCalibrationAgeLimit(int calibrationAgeLimit, AsyncCallback callback);
        void EndSetCalibrationAgeLimit(IAsyncResult asyncResult);
        event EventHandler<StreamingStateChangedEventArgs> StreamingStateChanged;
        StreamingState StreamingState { get; }
        event EventHandler<ImuStateChangedEventArgs> ImuStateChanged;
        MotionSensorState ImuState { get; }
        event EventHandler<ImuDataChangedEventArgs> ImuDataChanged;
        IAsyncResult BeginGetImuData(AsyncCallback callback, object state);
        IAsyncResult BeginGetImuData(AsyncCallback callback);
        ImuData GetImuData();
        ImuData EndGetImuData(IAsyncResult asyncResult);
        IAsyncResult BeginStartStreamingImuData(AsyncCallback callback, object state);
        IAsyncResult BeginStartStreamingImuData(AsyncCallback callback);
        void StartStreamingImuData();
        void EndStartStreamingImuData(IAsyncResult asyncResult);
        IAsyncResult BeginStopStreamingImuData(AsyncCallback callback, object state);
        IAsyncResult BeginStopStreamingImuData(AsyncCallback asyncCallback);
        void StopStreamingImuData();
        void EndStopStreamingImuData(IAsyncResult asyncResult);
    }
}
