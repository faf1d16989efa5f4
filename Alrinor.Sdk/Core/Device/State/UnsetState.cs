/*
 * State that is skipped during checks and never available; calling CheckState anyway throws
 * InvalidOperationException.
 */
using System;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;

namespace Alrinor.Sdk.Core.Device.State
{
    internal class UnsetState : IDeviceState
    {
        public void CheckState()
        {
            throw new InvalidOperationException("unset state");
        }

        public bool SkipWhenCheckingState => true;

        public bool IsAvailable { get; } = false;
    }
}
