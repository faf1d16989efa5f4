namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    /// <summary>
    /// The GNSS subscriptions of the native layer; each value is that of the same subscription in
    /// the common SubscriptionTypeProxy.
    /// </summary>
    public enum SubscriptionTypeGnssProxy
    {
        Fill = 0,
        RTX = 1,
        RTXFast = 2,
        RangePointRTX = 3,
        ViewPointRTX = 4,
        FieldPointRTX = 5,
        PPP = 6
    }
}
