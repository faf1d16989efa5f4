/*
 * Builds the common IMU centering alignment error from an instrument error proxy. It reads yaw,
 * pitch and roll from the proxy's IMU centering alignment view and passes them to the base
 * constructor.
 */
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.CorrectionValues
{
    /// <summary>
    /// Represents IMU centering alignment error values.
    /// </summary>
    public class ImuCenteringAlignmentError : DriverCommon.Interfaces.Corrections.ImuCenteringAlignmentError
    {
        /// <summary>
        /// The helper is called once per component, because the base-constructor argument list
        /// cannot hold a local variable.
        /// </summary>
        public ImuCenteringAlignmentError(IInstrumentErrorProxy errorProxy)
            : base(GetImuCenteringAlignmentErrorProxy(errorProxy).getYaw(), GetImuCenteringAlignmentErrorProxy(errorProxy).getPitch(), GetImuCenteringAlignmentErrorProxy(errorProxy).getRoll())
        {
        }

        private static IImuCenteringAlignmentErrorProxy GetImuCenteringAlignmentErrorProxy(
            IInstrumentErrorProxy proxyObject)
        {
            return IImuCenteringAlignmentErrorProxy.getImuCenteringAlignmentError(proxyObject);
        }
    }
}
