using System;
using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.Gnss.Positioning
{
    /// <summary>
    /// Names one kind of positioning observation. The static fields are typed keys: the type
    /// argument is the interface of the observation stored under that key.
    /// </summary>
    public class ObservationType
    {
        public static readonly ObservationType<ICoordinateObservation> Coordinate = new ObservationType<ICoordinateObservation>("Coordinate");
        public static readonly ObservationType<ICorrectionAgeObservation> CorrectionAge = new ObservationType<ICorrectionAgeObservation>("CorrectionAge");
        public static readonly ObservationType<IDilutionOfPrecisionObservation> DilutionOfPrecision = new ObservationType<IDilutionOfPrecisionObservation>("DilutionOfPrecision");
        public static readonly ObservationType<IEpochObservation> Epoch = new ObservationType<IEpochObservation>("Epoch");
        public static readonly ObservationType<IExtendedDilutionOfPrecisionObservation> ExtendedDilutionOfPrecision = new ObservationType<IExtendedDilutionOfPrecisionObservation>("ExtendedDilutionOfPrecision");
        public static readonly ObservationType<IGeoidUndulationObservation> GeoidUndulation = new ObservationType<IGeoidUndulationObservation>("GeoidUndulation");
        public static readonly ObservationType<IGpsTimeObservation> GpsTime = new ObservationType<IGpsTimeObservation>("GpsTime");
        public static readonly ObservationType<IGroundCoordinateObservation> GroundCoordinate = new ObservationType<IGroundCoordinateObservation>("GroundCoordinate");
        public static readonly ObservationType<IGroundPrecisionObservation> GroundPrecision = new ObservationType<IGroundPrecisionObservation>("GroundPrecision");
        public static readonly ObservationType<IIMUAlignmentStatusObservation> IMUAlignmentStatus = new ObservationType<IIMUAlignmentStatusObservation>("IMUAlignmentStatus");
        public static readonly ObservationType<IMagneticDisturbanceObservation> MagneticDisturbance = new ObservationType<IMagneticDisturbanceObservation>("MagneticDisturbance");
        public static readonly ObservationType<IMotionStateObservation> MotionState = new ObservationType<IMotionStateObservation>("MotionState");
        public static readonly ObservationType<IPositionSigmaObservation> PositionSigma = new ObservationType<IPositionSigmaObservation>("PositionSigma");
        public static readonly ObservationType<IPrecisionObservation> Precision = new ObservationType<IPrecisionObservation>("Precision");
        public static readonly ObservationType<IRatioAtInitializationObservation> RatioAtInitialization = new ObservationType<IRatioAtInitializationObservation>("RatioAtInitialization");
        public static readonly ObservationType<IReferenceSourceObservation> ReferenceSource = new ObservationType<IReferenceSourceObservation>("ReferenceSource");
        public static readonly ObservationType<IReferenceSystemObservation> ReferenceSystem = new ObservationType<IReferenceSystemObservation>("ReferenceSystem");
        public static readonly ObservationType<IRmsObservation> Rms = new ObservationType<IRmsObservation>("Rms");
        public static readonly ObservationType<IRtkProgressObservation> RtkProgress = new ObservationType<IRtkProgressObservation>("RtkProgress");
        public static readonly ObservationType<IRtkStatusObservation> RtkStatus = new ObservationType<IRtkStatusObservation>("RtkStatus");
        public static readonly ObservationType<IRTXPositionTypeObservation> RTXPositioningType = new ObservationType<IRTXPositionTypeObservation>("RTXPositioningType");
        public static readonly ObservationType<IRTXVelocityObservation> RTXVelocity = new ObservationType<IRTXVelocityObservation>("RTXVelocity");
        public static readonly ObservationType<ISatellitesObservation> Satellites = new ObservationType<ISatellitesObservation>("Satellites");
        public static readonly ObservationType<ISolutionTypeObservation> SolutionType = new ObservationType<ISolutionTypeObservation>("SolutionType");
        public static readonly ObservationType<ITiltObservation> Tilt = new ObservationType<ITiltObservation>("Tilt");
        public static readonly ObservationType<ITiltPrecisionObservation> TiltPrecision = new ObservationType<ITiltPrecisionObservation>("TiltPrecision");
        public static readonly ObservationType<IVCVObservation> VCV = new ObservationType<IVCVObservation>("VCV");
        public static readonly ObservationType<IVelocityObservation> Velocity = new ObservationType<IVelocityObservation>("Velocity");

        protected ObservationType(string name)
        {
            Name = name;
        }

        /// <summary>The name of the observation kind.</summary>
        public string Name { get; private set; }

        public override string ToString()
        {
            return Name;
        }
    }

    /// <summary>An observation kind bound to the interface of its observations.</summary>
    public class ObservationType<TObservation> : ObservationType where TObservation : IObservation
    {
        public ObservationType(string name) : base(name)
        {
        }
    }

    /// <summary>One positioning observation; its kind says which interface it has.</summary>
    public interface IObservation
    {
        ObservationType ObservationType { get; }
    }

    /// <summary>The observations of one positioning epoch.</summary>
    public interface IObservationContainer
    {
        bool HasObservation<TObservation>(ObservationType<TObservation> observationType) where TObservation : IObservation;
        bool HasObservation(ObservationType observationType);
        TObservation GetObservation<TObservation>(ObservationType<TObservation> observationType) where TObservation : IObservation;
        IEnumerable<IObservation> GetObservations();
    }

    /// <summary>Raised with the observations of a new positioning epoch.</summary>
    public class PositioningObservationEventArgs : EventArgs
    {
        private readonly IObservationContainer observations;

        public PositioningObservationEventArgs(IObservationContainer observations)
        {
            this.observations = observations;
        }

        public IObservationContainer GetObservations()
        {
            return observations;
        }
    }

    /// <summary>The positioning parameters that StartPositioning applies.</summary>
    public class PositioningSettings
    {
        private readonly List<IPositioningParameter> parameters = new List<IPositioningParameter>();

        public void Add(IPositioningParameter parameter)
        {
            parameters.Add(parameter);
        }

        public IEnumerable<IPositioningParameter> Parameters
        {
            get { return parameters; }
        }
    }

    public interface ITiltObservation : IObservation
    {
        double Pitch { get; }
        double Roll { get; }
        double Yaw { get; }
    }

    public enum PositioningParameterType
    {
        MotionState,
        PositionRate,
        Rate = PositionRate,
    }

    /// <summary>How the antenna moves. Static, MS_Static and Stationary are one state, Dynamic and MS_Roving another.</summary>
    public enum MotionState
    {
        MS_Roving,
        Dynamic = MS_Roving,
        MS_Static,
        Static = MS_Static,
        Stationary = MS_Static,
        MS_PoleTipStatic,
    }

    public enum SolutionType
    {
        Autonomous,
        Differential,
        SBAS,
        RTKFloat,
        RTKFixed,
        RtkFixed = RTKFixed,
        HDRTK,
        RTX,
        RTXCode,
        XFill,
        XFillRTX,
    }

    public enum RTKErrorStatus
    {
        LessThan5Svs,
        NoBaseStation,
        RadioLinkDown,
        DataNotSynced,
        InsufficientAveraging,
        InsufficientL2Measurement,
        WaitingForL2BaseData,
        WaitingForL2SvsAtRover,
        LowRefStationSvSignalStrength,
        LowRoverSvSignalStrength,
        NewBaseStationDetectedWait,
        PdopExceedsMask,
        RmsExceedsLimit,
        RtkUnableToInitialize,
        NoRtxOffshore,
        ImuError,
        ImuExcessiveBias,
    }

    public enum RTKProgressStatus
    {
        RtkAvailable,
        RtxAvailable,
    }

    public enum RTXPositionType
    {
        CenterPoint,
        CenterPointFastInit,
        FieldPoint,
        RangePoint,
        ViewPoint,
    }

    /// <summary>Alignment state of the inertial measurement unit.</summary>
    public enum IMUAlignmentStatus
    {
    }

    /// <summary>Calibration state of the tilt sensor.</summary>
    public enum TiltSensorCalibrationState
    {
    }
}
