/*
 * Wraps a calibration step whose action the user performs by hand. It exposes that action by
 * translating the proxy's manual action value into the public ManualAction enum through a two-way
 * mapping table. Nothing is cached, so each read of ManualAction asks the proxy again.
 */
using System;

using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration
{
    /// <summary>
    /// Implementation of a manual calibration step
    /// </summary>
    public class CalibrationStepManual : CalibrationStep, ICalibrationStepManual
    {

        /// <summary>
        /// Lookup table holding six pairs that link each public ManualAction to its proxy value.
        /// Only values added in Fill can be translated in either direction.
        /// </summary>
        private class ManualActionMapping : Brimeto.Brasatec.DriverCommon.MappingTable<ManualActionMapping, ManualAction, ManualActionProxy>
        {
            /// <summary>
            /// Mapping
            /// </summary>
            protected override void Fill()
            {
                Add(ManualAction.MCA_AimToTarget, ManualActionProxy.MA_AimToTarget);
                Add(ManualAction.MCA_Rotate, ManualActionProxy.MA_Rotate);
                Add(ManualAction.MCA_AdjustFocus, ManualActionProxy.MA_AdjustFocus);
                Add(ManualAction.MCA_MeasureLoop, ManualActionProxy.MA_MeasureLoop);
                Add(ManualAction.MCA_Rotate3D, ManualActionProxy.MA_Rotate3D);
                Add(ManualAction.MCA_ChangePosition, ManualActionProxy.MA_ChangePosition);
            }
        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="proxySensor">Parent sensor</param>
        /// <param name="proxyObject">CalibrationStepManual Proxy Object</param>
        public CalibrationStepManual(ProxySensor proxySensor, ICalibrationStepProxy proxyObject)
            : base(proxySensor, proxyObject)
        {
        }

        /// <inheritdoc />
        public ManualAction ManualAction
        {
            // Converts the generic step proxy to its manual form, reads the action, and maps the
            // proxy value back to its key. For example, MA_Rotate comes back as MCA_Rotate.
            get { return ManualActionMapping.Map.MapValueToKey(ICalibrationStepProxy.getCalibrationStepManual(ProxyObject).getManualAction()); }
        }

    }
}
