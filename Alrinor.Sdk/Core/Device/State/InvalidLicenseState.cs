/*
 * CheckState does nothing, the state is skipped during checks, and it never reports available.
 */
using Alrinor.Sdk.Common.Internal.Device.Abstractions;

namespace Alrinor.Sdk.Core.Device.State
{
    internal class InvalidLicenseState : IDeviceState
    {
        public void CheckState()
        {
        }

        public bool SkipWhenCheckingState => true;

        public bool IsAvailable { get; } = false;
    }
}
