using System;

namespace Brimeto.Brasatec.Interfaces.Gnss.ElectronicBubble
{
    public interface IBrasatecElectronicBubble : IBrasatecInterface
    {
        event EventHandler<StreamingStateChangedEventArgs> StreamingStateChanged;
        StreamingState StreamingState { get; }
        event EventHandler<ElectronicBubbleStateChangedEventArgs> ElectronicBubbleStateChanged;
        MotionSensorState ElectronicBubbleState { get; }
        event EventHandler<TiltValuesChangedEventArgs> TiltValuesChanged;
        IAsyncResult BeginGetTiltValues(AsyncCallback asyncCallback, object state);
        IAsyncResult BeginGetTiltValues(AsyncCallback asyncCallback);
        TiltValues EndGetTiltValues(IAsyncResult asyncResult);
        IAsyncResult BeginStartStreamingTiltValues(AsyncCallback asyncCallback, object state);
        IAsyncResult BeginStartStreamingTiltValues(AsyncCallback asyncCallback);
        IAsyncResult BeginStartStreamingTiltValues(PositionRate tiltRate, AsyncCallback asyncCallback, object state);
        IAsyncResult BeginStartStreamingTiltValues(PositionRate tiltRate, AsyncCallback asyncCallback);
        void EndStartStreamingTiltValues(IAsyncResult asyncResult);
        IAsyncResult BeginStopStreamingTiltValues(AsyncCallback asyncCallback, object state);
        IAsyncResult BeginStopStreamingTiltValues(AsyncCallback asyncCallback);
        void EndStopStreamingTiltValues(IAsyncResult asyncResult);
        IAsyncResult BeginGetCalibrationAgeInformation(AsyncCallback asyncCallback, object state);
        IAsyncResult BeginGetCalibrationAgeInformation(AsyncCallback asyncCallback);
        CalibrationAgeInformation EndGetCalibrationAgeInformation(IAsyncResult asyncResult);
        IAsyncResult BeginSetCalibrationAgeLimit(int calibrationAgeLimit, AsyncCallback callback, object state);
        IAsyncResult BeginSetCalibrationAgeLimit(int calibrationAgeLimit, AsyncCallback callback);
        void EndSetCalibrationAgeLimit(IAsyncResult asyncResult);
        TiltValues GetTiltValues();
        void StartStreamingTiltValues();
        void StartStreamingTiltValues(PositionRate tiltRate);
        void StopStreamingTiltValues();
        CalibrationAgeInformation GetCalibrationAgeInformation();
        void SetCalibrationAgeLimit(int calibrationAgeLimit);
    }
}
