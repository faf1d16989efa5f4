namespace Alrinor.Sdk.Common.Internal.Discovery
{
    using System;

    internal class AvailabilityEventArgs : EventArgs
    {
        internal AvailabilityEventArgs(RadioKind radioKind, RadioState radioState)
        {
            RadioKind = radioKind;
            RadioState = radioState;
        }

        public RadioKind RadioKind { get; }

        public RadioState RadioState { get; }
    }
}
