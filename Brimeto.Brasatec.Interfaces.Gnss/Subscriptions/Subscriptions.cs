using Brimeto.Brasatec.Interfaces.Subscriptions;

namespace Brimeto.Brasatec.Interfaces.Gnss.Subscriptions
{
    /// <summary>The GNSS subscriptions; each static field is a typed key.</summary>
    public class SubscriptionTypeGnss : SubscriptionType
    {
        public static readonly SubscriptionType<ISubscription> xFill = new SubscriptionType<ISubscription>("xFill");
        public static readonly SubscriptionType<ISubscription> RTX = new SubscriptionType<ISubscription>("RTX");
        public static readonly SubscriptionType<ISubscription> RTXFast = new SubscriptionType<ISubscription>("RTXFast");
        public static readonly SubscriptionType<ISubscription> RangePointRTX = new SubscriptionType<ISubscription>("RangePointRTX");
        public static readonly SubscriptionType<ISubscription> ViewPointRTX = new SubscriptionType<ISubscription>("ViewPointRTX");
        public static readonly SubscriptionType<ISubscription> FieldPointRTX = new SubscriptionType<ISubscription>("FieldPointRTX");
        public static readonly SubscriptionType<ISubscription> PPP = new SubscriptionType<ISubscription>("PPP");

        protected SubscriptionTypeGnss(string name) : base(name)
        {
        }
    }
}
