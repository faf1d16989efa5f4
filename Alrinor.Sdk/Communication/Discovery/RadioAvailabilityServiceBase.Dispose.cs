namespace Alrinor.Sdk.Communication.Discovery
{
    internal abstract partial class RadioAvailabilityServiceBase
    {
        private void DoDispose()
        {
            if (_radio != null)
            {
                _radio.StateChanged -= RadioOnStateChanged;
                _radio = null;
            }
        }
    }
}
