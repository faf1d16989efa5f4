using Brimeto.Brasatec.Interfaces.Subscriptions;
using Brimeto.Brasatec.Interfaces.TotalStation.InternalMotionSensor;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Subscriptions
{

    /// <summary>
    /// Subscription types for total stations
    /// </summary>
    public class SubscriptionTypeTs : SubscriptionType
    {

        /// <summary>
        /// Protected so that derived classes can extend the set of total station subscription
        /// types.
        /// </summary>
        protected SubscriptionTypeTs(string name) : base(name) { }

        /// <summary>
        /// This instrument subscription. The events will be raised even if no other client of the instruments is active.
        /// </summary>
        public static SubscriptionType<ISubscription> Instrument =
            new SubscriptionType<ISubscription>("Instrument");
    }
}
