using System;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Authentication;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.Corrections;
using Brimeto.Brasatec.Interfaces.Diagnostics;
using Brimeto.Brasatec.Interfaces.Display;
using Brimeto.Brasatec.Interfaces.Files;
using Brimeto.Brasatec.Interfaces.FirmwareUpdate;
using Brimeto.Brasatec.Interfaces.InstrumentAccuracies;
using Brimeto.Brasatec.Interfaces.InstrumentEdmRange;
using Brimeto.Brasatec.Interfaces.Joystick;
using Brimeto.Brasatec.Interfaces.KeyValueChange;
using Brimeto.Brasatec.Interfaces.Power;
using Brimeto.Brasatec.Interfaces.SensorName;
using Brimeto.Brasatec.Interfaces.SensorProperties;
using Brimeto.Brasatec.Interfaces.ServiceInfo;
using Brimeto.Brasatec.Interfaces.Servo;
using Brimeto.Brasatec.Interfaces.StartupConfiguration;
using Brimeto.Brasatec.Interfaces.StatusLight;
using Brimeto.Brasatec.Interfaces.Subscriptions;
using Brimeto.Brasatec.Interfaces.SystemManagement;
using Brimeto.Brasatec.Interfaces.Tilt;
using Brimeto.Brasatec.Interfaces.WifiConfiguration;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// Names one feature interface of a sensor. The static fields are the common features; the
    /// TotalStation, Vision, Scanner and Gnss assemblies add their own in subclasses. Two
    /// instances are equal when they have the same name and the same interface.
    /// </summary>
    public class InterfaceType : IEquatable<InterfaceType>
    {
        private readonly string name;

        public static readonly InterfaceType<IBrasatecAuthentication> Authentication = new InterfaceType<IBrasatecAuthentication>("Authentication");
        public static readonly InterfaceType<IBrasatecCalibration> Calibration = new InterfaceType<IBrasatecCalibration>("Calibration");
        public static readonly InterfaceType<IBrasatecCorrectionValues> CorrectionValues = new InterfaceType<IBrasatecCorrectionValues>("CorrectionValues");
        public static readonly InterfaceType<IBrasatecDiagnostics> Diagnostics = new InterfaceType<IBrasatecDiagnostics>("Diagnostics");
        public static readonly InterfaceType<IBrasatecDisplayBeta> Display = new InterfaceType<IBrasatecDisplayBeta>("Display");
        public static readonly InterfaceType<IBrasatecFirmwareUpdateBeta> FirmwareUpdate = new InterfaceType<IBrasatecFirmwareUpdateBeta>("FirmwareUpdate");
        public static readonly InterfaceType<IBrasatecInstrumentAccuracies> InstrumentAccuracies = new InterfaceType<IBrasatecInstrumentAccuracies>("InstrumentAccuracies");
        public static readonly InterfaceType<IBrasatecInstrumentEdmRange> InstrumentEdmRange = new InterfaceType<IBrasatecInstrumentEdmRange>("InstrumentEdmRange");
        public static readonly InterfaceType<IBrasatecInstrumentFiles> InstrumentFiles = new InterfaceType<IBrasatecInstrumentFiles>("InstrumentFiles");
        public static readonly InterfaceType<IBrasatecJoystick> Joystick = new InterfaceType<IBrasatecJoystick>("Joystick");
        public static readonly InterfaceType<IBrasatecKeyValueChange> KeyValueChange = new InterfaceType<IBrasatecKeyValueChange>("KeyValueChange");
        public static readonly InterfaceType<IBrasatecPower> Power = new InterfaceType<IBrasatecPower>("Power");
        public static readonly InterfaceType<IBrasatecPpmCorrectionParameter> PpmCorrectionParameter = new InterfaceType<IBrasatecPpmCorrectionParameter>("PpmCorrectionParameter");
        public static readonly InterfaceType<IBrasatecPressure> Pressure = new InterfaceType<IBrasatecPressure>("Pressure");
        public static readonly InterfaceType<IBrasatecSensorName> SensorName = new InterfaceType<IBrasatecSensorName>("SensorName");
        public static readonly InterfaceType<IBrasatecSensorProperties> SensorProperties = new InterfaceType<IBrasatecSensorProperties>("SensorProperties");
        public static readonly InterfaceType<IBrasatecServiceInfo> ServiceInfo = new InterfaceType<IBrasatecServiceInfo>("ServiceInfo");
        public static readonly InterfaceType<IBrasatecServo> Servo = new InterfaceType<IBrasatecServo>("Servo");
        public static readonly InterfaceType<IBrasatecStartupConfiguration> StartupConfiguration = new InterfaceType<IBrasatecStartupConfiguration>("StartupConfiguration");
        public static readonly InterfaceType<IBrasatecStatusLight> StatusLight = new InterfaceType<IBrasatecStatusLight>("StatusLight");
        public static readonly InterfaceType<IBrasatecSubscriptions> Subscriptions = new InterfaceType<IBrasatecSubscriptions>("Subscriptions");
        public static readonly InterfaceType<IBrasatecSystemStatus> SystemStatus = new InterfaceType<IBrasatecSystemStatus>("SystemStatus");
        public static readonly InterfaceType<IBrasatecTemperature> Temperature = new InterfaceType<IBrasatecTemperature>("Temperature");
        public static readonly InterfaceType<IBrasatecTilt> Tilt = new InterfaceType<IBrasatecTilt>("Tilt");
        public static readonly InterfaceType<IBrasatecTiltCompensator> TiltCompensator = new InterfaceType<IBrasatecTiltCompensator>("TiltCompensator");
        public static readonly InterfaceType<IBrasatecWifiConfiguration> WifiConfiguration = new InterfaceType<IBrasatecWifiConfiguration>("WifiConfiguration");

        protected InterfaceType(string name)
        {
            if (name == null)
                throw new ArgumentNullException("name");
            this.name = name;
        }

        /// <summary>
        /// The name of the feature.
        /// </summary>
        public string Name
        {
            get { return name; }
        }

        /// <summary>
        /// The feature interface this type names.
        /// </summary>
        public virtual Type Type
        {
            get { return null; }
        }

        public bool Equals(InterfaceType other)
        {
            if (ReferenceEquals(other, null))
                return false;
            return name == other.name && Type == other.Type;
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as InterfaceType);
        }

        public override int GetHashCode()
        {
            return name.GetHashCode();
        }

        public override string ToString()
        {
            return name;
        }
    }

    /// <summary>
    /// An interface type bound to its feature interface TBrasatecInterface.
    /// </summary>
    public class InterfaceType<TBrasatecInterface> : InterfaceType where TBrasatecInterface : class, IBrasatecInterface
    {
        public InterfaceType(string name) : base(name)
        {
        }

        public override Type Type
        {
            get { return typeof(TBrasatecInterface); }
        }
    }
}
