using System;
using Brimeto.Brasatec.Interfaces.Gnss.Antenna;
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.Interfaces.Gnss.ElectronicBubble;
using Brimeto.Brasatec.Interfaces.Gnss.InertialNavigation;
using Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.Interfaces.Gnss.RadioConfigurationGnss;
using Brimeto.Brasatec.Interfaces.Gnss.ReceiverFiles;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;
using Brimeto.Brasatec.Interfaces.Gnss.RtkInitialization;
using Brimeto.Brasatec.Interfaces.Gnss.RtxQuickStart;
using Brimeto.Brasatec.Interfaces.Gnss.Satellites;
using Brimeto.Brasatec.Interfaces.Gnss.SessionInfo;

namespace Brimeto.Brasatec.Interfaces.Gnss
{
    /// <summary>
    /// The GNSS feature interfaces a sensor hands out through GetInterface. Each static field is a
    /// typed key; the string passed to each instance is its name.
    /// </summary>
    public class InterfaceTypeGnss : InterfaceType
    {
        public static readonly InterfaceType<IBrasatecAntenna> Antenna = new InterfaceType<IBrasatecAntenna>("Antenna");
        public static readonly InterfaceType<IBrasatecDataLogSurvey> DataLogSurvey = new InterfaceType<IBrasatecDataLogSurvey>("DataLogSurvey");
        public static readonly InterfaceType<IBrasatecElectronicBubble> ElectronicBubble = new InterfaceType<IBrasatecElectronicBubble>("ElectronicBubble");
        public static readonly InterfaceType<IBrasatecInertialNavigation> InertialNavigation = new InterfaceType<IBrasatecInertialNavigation>("InertialNavigation");
        public static readonly InterfaceType<IBrasatecNmeaOutputBeta> NmeaOutputBeta = new InterfaceType<IBrasatecNmeaOutputBeta>("NmeaOutputBeta");
        public static readonly InterfaceType<IBrasatecOptionCode> OptionCode = new InterfaceType<IBrasatecOptionCode>("OptionCode");
        public static readonly InterfaceType<IBrasatecPositioning> Positioning = new InterfaceType<IBrasatecPositioning>("Positioning");
        public static readonly InterfaceType<IBrasatecRadioConfigurationGnss> RadioConfigurationGnss = new InterfaceType<IBrasatecRadioConfigurationGnss>("RadioConfigurationGnss");
        public static readonly InterfaceType<IBrasatecReceiverFiles> ReceiverFiles = new InterfaceType<IBrasatecReceiverFiles>("ReceiverFiles");
        public static readonly InterfaceType<IBrasatecRtkInitialization> RtkInitialization = new InterfaceType<IBrasatecRtkInitialization>("RtkInitialization");
        public static readonly InterfaceType<IBrasatecRtkSurvey> RtkSurvey = new InterfaceType<IBrasatecRtkSurvey>("RtkSurvey");
        public static readonly InterfaceType<IBrasatecRtxQuickStartBeta> RtxQuickStartBeta = new InterfaceType<IBrasatecRtxQuickStartBeta>("RtxQuickStartBeta");
        public static readonly InterfaceType<IBrasatecSatellites> Satellites = new InterfaceType<IBrasatecSatellites>("Satellites");
        public static readonly InterfaceType<IBrasatecSessionInfo> SessionInfo = new InterfaceType<IBrasatecSessionInfo>("SessionInfo");
        public static readonly InterfaceType<IBrasatecTiltedMeasurementBeta> TiltedMeasurement = new InterfaceType<IBrasatecTiltedMeasurementBeta>("TiltedMeasurement");

        protected InterfaceTypeGnss(string name) : base(name)
        {
        }
    }

    /// <summary>A position: longitude and latitude in radians, ellipsoidal height in metres.</summary>
    public class Coordinates
    {
        public Coordinates(double longitude, double latitude, double height)
        {
            Longitude = longitude;
            Latitude = latitude;
            Height = height;
        }

        public double Longitude { get; private set; }

        public double Latitude { get; private set; }

        public double Height { get; private set; }
    }

    /// <summary>When a motion sensor was last calibrated and how old a calibration may get.</summary>
    public class CalibrationAgeInformation
    {
        public CalibrationAgeInformation(DateTime lastCalibration, int calibrationAgeLimit)
        {
            LastCalibration = lastCalibration;
            CalibrationAgeLimit = calibrationAgeLimit;
        }

        public DateTime LastCalibration { get; private set; }

        public int CalibrationAgeLimit { get; private set; }
    }

    /// <summary>State of a motion sensor (electronic bubble, IMU). Valid is the program's name for Available.</summary>
    public enum MotionSensorState
    {
        NotAvailable = 0,
        Available = 1,
        Valid = Available,
        AvailableAndNotEnabled = 2,
    }

    /// <summary>Rate of position or tilt output.</summary>
    public enum PositionRate
    {
        OneHz = 1,
        FiveHz = 5,
        TenHz = 10,
        TwentyHz = 20,
        FiftyHz = 50,
    }

    /// <summary>Feature that installs an option code on the receiver.</summary>
    public interface IBrasatecOptionCode : IBrasatecInterface
    {
        void InstallOptionCode(string code);
        IAsyncResult BeginInstallOptionCode(string code, AsyncCallback asyncCallback, object state);
        IAsyncResult BeginInstallOptionCode(string code, AsyncCallback asyncCallback);
        void EndInstallOptionCode(IAsyncResult asyncResult);
    }
}
