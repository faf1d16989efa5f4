using System;
using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.Gnss.Positioning
{
    public interface IBrasatecPositioning : IBrasatecInterface
    {
        event EventHandler<StreamingStateChangedEventArgs> StreamingStateChanged;
        StreamingState CurrentStreamingState { get; }
        event EventHandler<PositioningObservationEventArgs> NewPositioningObservations;
        bool IsSupported(PositioningParameterType positioningParameterType);
        IEnumerable<PositioningParameterType> ListSupportedPositioningParameterTypes();
        IPositioningParameter CreatePositioningParameter(PositioningParameterType positioningParameterType);
        void StartPositioning(PositioningSettings settings);
        IAsyncResult BeginStartPositioning(PositioningSettings settings, AsyncCallback callback, object state);
        IAsyncResult BeginStartPositioning(PositioningSettings settings, AsyncCallback callback);
        void EndStartPositioning(IAsyncResult asyncResult);
        void StopPositioning();
        IAsyncResult BeginStopPositioning(AsyncCallback callback, object state);
        IAsyncResult BeginStopPositioning(AsyncCallback callback);
        void EndStopPositioning(IAsyncResult asyncResult);
    }

    public interface IBrasatecTiltedMeasurementBeta : IBrasatecInterface
    {
        TiltSensorCalibrationState GetTiltSensorCalibrationState();
        event EventHandler<StreamingStateChangedEventArgs> StreamingStateChanged;
        StreamingState CurrentStreamingState { get; }
        event EventHandler<PositioningObservationEventArgs> NewPositioningObservations;
        IAsyncResult BeginStartPositioning(AsyncCallback callback, object state);
        IAsyncResult BeginStartPositioning(AsyncCallback callback);
        void EndStartPositioning(IAsyncResult asyncResult);
        IAsyncResult BeginStopPositioning(AsyncCallback callback, object state);
        IAsyncResult BeginStopPositioning(AsyncCallback callback);
        void EndStopPositioning(IAsyncResult asyncResult);
        void StartPositioning();
        void StopPositioning();
    }

    public interface ICoordinateObservation : IObservation
    {
        Coordinates Coordinates { get; }
    }

    public interface ICorrectionAgeObservation : IObservation
    {
        TimeSpan Age { get; }
    }

    public interface IDilutionOfPrecisionObservation : IObservation
    {
        double HDOP { get; }
        double VDOP { get; }
        double PDOP { get; }
    }

    public interface IEpochObservation : IObservation
    {
        int Epoch { get; }
    }

    public interface IExtendedDilutionOfPrecisionObservation : IDilutionOfPrecisionObservation
    {
        double TDOP { get; }
        double GDOP { get; }
    }

    public interface IGeoidUndulationObservation : IObservation
    {
        double Deviation { get; }
        string GeoidModel { get; }
    }

    public interface IGpsTimeObservation : IObservation
    {
        DateTime GpsTime { get; }
        int GpsUtcOffset { get; }
    }

    public interface IGroundCoordinateObservation : IObservation
    {
        Coordinates Coordinates { get; }
    }

    public interface IGroundPrecisionObservation : IObservation
    {
        double VerticalPrecision { get; }
        double HorizontalPrecision { get; }
    }

    public interface IIMUAlignmentStatusObservation : IObservation
    {
        IMUAlignmentStatus AlignmentStatus { get; }
    }

    public interface IMagneticDisturbanceObservation : IObservation
    {
        double MagneticDirectionDisturbance { get; }
        double MagneticStrengthDisturbance { get; }
    }

    public interface IMotionStateObservation : IObservation
    {
        MotionState State { get; }
    }

    public interface IPositionSigmaObservation : IObservation
    {
        double SigmaNorth { get; }
        double SigmaEast { get; }
        double SigmaHeight { get; }
        double CovarianceNE { get; }
        double SemiMajorAxis { get; }
        double SemiMinorAxis { get; }
        double Orientation { get; }
    }

    public interface IPositioningParameterMotionState : IPositioningParameter
    {
        IEnumerable<MotionState> ListSupportedMotionStates();
        MotionState State { get; set; }
    }

    public interface IPositioningParameterRate : IPositioningParameter
    {
        PositionRate Rate { get; set; }
        IEnumerable<PositionRate> ListSupportedPositionRates();
    }

    public interface IPrecisionObservation : IObservation
    {
        double VerticalPrecision { get; }
        double HorizontalPrecision { get; }
    }

    public interface IRTXPositionTypeObservation : IObservation
    {
        RTXPositionType RtxPositionType { get; }
    }

    public interface IRTXVelocityObservation : IObservation
    {
        double X { get; }
        double Y { get; }
        double Z { get; }
    }

    public interface IRatioAtInitializationObservation : IObservation
    {
        double Ratio { get; }
    }

    public interface IReferenceSourceObservation : IReferenceSystemObservation
    {
        Coordinates Coordinates { get; }
    }

    public interface IReferenceSystem
    {
        int Id { get; }
        double Epoch { get; }
        int ISOId { get; }
        string Name { get; }
        int GlobalEpsgId { get; }
    }

    public interface IReferenceSystemObservation : IObservation
    {
        IReferenceSystem ReferenceSystem { get; }
    }

    public interface IRmsObservation : IObservation
    {
        double Rms { get; }
    }

    public interface IRtkProgressObservation : IObservation
    {
        RTKProgressStatus RTKProgressStatus { get; }
    }

    public interface IRtkStatusObservation : IObservation
    {
        RTKErrorStatus RTKErrorStatus { get; }
    }

    public interface ISatellitesObservation : IObservation
    {
        int NumberOfSatellites { get; }
    }

    public interface ISolutionTypeObservation : IObservation
    {
        SolutionType SolutionType { get; }
    }

    public interface ITiltPrecisionObservation : IObservation
    {
        double PitchPrecision { get; set; }
        double RollPrecision { get; set; }
        double YawPrecision { get; set; }
    }

    public interface IVCVObservation : IObservation
    {
        double VCVxx { get; }
        double VCVxy { get; }
        double VCVxz { get; }
        double VCVyy { get; }
        double VCVyz { get; }
        double VCVzz { get; }
        double UnitVariance { get; }
    }

    public interface IVelocityObservation : IObservation
    {
        double Heading { get; }
        double Horizontal { get; }
        double Vertical { get; }
    }

    public interface IPositioningParameter
    {
        PositioningParameterType Type { get; }
    }
}
