/*
 * Extends the common calibration bridge with the GNSS-specific calibration kinds. Both overrides
 * switch on the proxy's CalibrationTypeProxy value. For mechanical misalignment, its reset and
 * bias calibration, MapCalibration narrows the proxy container to the matching proxy interface and
 * wraps it in an adapter bound to the sensor. For the same three kinds, MapCalibrationType returns
 * the matching CalibrationTypeGNSS value. Any other type falls through to the base class in both
 * methods.
 */
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.Gnss.Calibration;

namespace App.Gnss
{
    internal class SensorCalibration : BrasatecCalibration
    {
        private readonly ProxySensor proxySensor;

        public SensorCalibration(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
            : base(proxySensor, interfaceProxy)
        {
            // Kept in a field so that each adapter created in MapCalibration can be given the
            // sensor.
            this.proxySensor = proxySensor;
        }

        protected override CalibrationContainer MapCalibration(ICalibrationContainerProxy calibrationContainerProxy)
        {
            switch (calibrationContainerProxy.getType())
            {
                case CalibrationTypeProxy.MechanicalMisalignmentCalibration:
                    // The static getter narrows the generic container proxy to the specific
                    // calibration proxy, and the case label has already matched the container's
                    // reported type to that kind.
                    return new MechanicalMisalignmentCalibrationAdapter(proxySensor,
                        IMechanicalMisalignmentCalibrationProxy.getMechanicalMisalignmentCalibration(
                            calibrationContainerProxy));

                case CalibrationTypeProxy.MechanicalMisalignmentCalibrationReset:
                    return new MechanicalMisalignmentResetAdapter(proxySensor,
                        IMechanicalMisalignmentCalibrationResetProxy.getMechanicalMisalignmentCalibrationReset(
                            calibrationContainerProxy));

                case CalibrationTypeProxy.BiasCalibration:
                    return new BiasCalibrationAdapter(proxySensor,
                        IBiasCalibrationProxy.getBiasCalibration(
                            calibrationContainerProxy));

                default:
                    return base.MapCalibration(calibrationContainerProxy);
            }
        }

        protected override CalibrationType MapCalibrationType(CalibrationTypeProxy calibrationTypeProxy)
        {
            switch (calibrationTypeProxy)
            {
                case CalibrationTypeProxy.MechanicalMisalignmentCalibration:
                    return CalibrationTypeGNSS.MechanicalMisalignmentCalibration;

                case CalibrationTypeProxy.MechanicalMisalignmentCalibrationReset:
                    return CalibrationTypeGNSS.MechanicalMisalignmentCalibrationReset;
             
                case CalibrationTypeProxy.BiasCalibration:
                    return CalibrationTypeGNSS.BiasCalibration;
            }

            // Reached only when no case returned, so unknown types get the base mapping; the three
            // cases here correspond to the three handled in MapCalibration.
            return base.MapCalibrationType(calibrationTypeProxy);
        }
    }
}
