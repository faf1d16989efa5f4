/*
 * Defines the pairing between InterfaceType values and BrasatecInterfaceTypeProxy values, so
 * interface identifiers can be translated between the managed enumeration and the wrapper
 * enumeration. Fill registers 21 pairs through the Add method inherited from MappingTable. Each
 * InterfaceType and each proxy value appears exactly once, so the table is one-to-one in both
 * directions. Lookups come from the MappingTable base, which is parameterised with this class
 * itself.
 */
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge
{
    public class InterfaceTypeMap
        : MappingTable<InterfaceTypeMap, InterfaceType, BrasatecInterfaceTypeProxy>
    {
        /// <summary>
        /// An InterfaceType that is not added here has no proxy counterpart in this table, so each
        /// new interface type needs its own Add line.
        /// </summary>
        protected override void Fill()
        {
            // Each proxy value is the InterfaceType member name with the IT_Brasatec prefix, for
            // example Servo to IT_BrasatecServo; new pairs follow the same pattern.
            base.Add(InterfaceType.Calibration, BrasatecInterfaceTypeProxy.IT_BrasatecCalibration);
            base.Add(InterfaceType.Servo, BrasatecInterfaceTypeProxy.IT_BrasatecServo);
            base.Add(InterfaceType.TiltCompensator, BrasatecInterfaceTypeProxy.IT_BrasatecTiltCompensator);
            base.Add(InterfaceType.Authentication, BrasatecInterfaceTypeProxy.IT_BrasatecAuthentication);
            base.Add(InterfaceType.Subscriptions, BrasatecInterfaceTypeProxy.IT_BrasatecSubscriptions);
            base.Add(InterfaceType.InstrumentAccuracies, BrasatecInterfaceTypeProxy.IT_BrasatecInstrumentAccuracies);
            base.Add(InterfaceType.Joystick, BrasatecInterfaceTypeProxy.IT_BrasatecJoystick);
            base.Add(InterfaceType.ServiceInfo, BrasatecInterfaceTypeProxy.IT_BrasatecServiceInfo);
            base.Add(InterfaceType.InstrumentEdmRange, BrasatecInterfaceTypeProxy.IT_BrasatecInstrumentEdmRange);
            base.Add(InterfaceType.Tilt, BrasatecInterfaceTypeProxy.IT_BrasatecTilt);
            base.Add(InterfaceType.StartupConfiguration, BrasatecInterfaceTypeProxy.IT_BrasatecStartupConfiguration);
            base.Add(InterfaceType.Pressure, BrasatecInterfaceTypeProxy.IT_BrasatecPressure);
            
            base.Add(InterfaceType.PpmCorrectionParameter, BrasatecInterfaceTypeProxy.IT_BrasatecPpmCorrectionParameter);
            base.Add(InterfaceType.SensorProperties, BrasatecInterfaceTypeProxy.IT_BrasatecSensorProperties);
            base.Add(InterfaceType.CorrectionValues, BrasatecInterfaceTypeProxy.IT_BrasatecCorrectionValues);
            base.Add(InterfaceType.FirmwareUpdate, BrasatecInterfaceTypeProxy.IT_BrasatecFirmwareUpdate);
            base.Add(InterfaceType.Diagnostics, BrasatecInterfaceTypeProxy.IT_BrasatecDiagnostics);
            base.Add(InterfaceType.Power, BrasatecInterfaceTypeProxy.IT_BrasatecPower);
            base.Add(InterfaceType.Temperature, BrasatecInterfaceTypeProxy.IT_BrasatecTemperature);
            base.Add(InterfaceType.WifiConfiguration, BrasatecInterfaceTypeProxy.IT_BrasatecWifiConfiguration);
            base.Add(InterfaceType.SensorName, BrasatecInterfaceTypeProxy.IT_BrasatecSensorName);
        }
    }
}
