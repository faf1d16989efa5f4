namespace Brimeto.Brasatec.Driver.MockGnss.Features
{
    using System;
    using System.Collections.Generic;
    using System.Diagnostics.CodeAnalysis;
    using Brimeto.Brasatec.DriverCommon.Interfaces.Subscriptions;
    using Brimeto.Brasatec.Interfaces.Gnss.Subscriptions;
    using Brimeto.Brasatec.Interfaces.Subscriptions;

    /// <summary>
    /// Implements the mock verison of BRASATEC SubscriptionsBase for the Gnss feature aggregation 
    /// </summary>
    public class BrasatecSubscriptions : BrasatecSubscriptionsBase
    {
        /// <summary>
        /// Lists the supported subscriptions.
        /// </summary>
        /// <returns></returns>
        public override IEnumerable<SubscriptionType> ListSupportedSubscriptionTypes()
        {
            // Order here is the enumeration order callers see; the sequence is lazy and rebuilt on
            // each enumeration.
            yield return SubscriptionTypeGnss.xFill;
            yield return SubscriptionTypeGnss.RTX;
        }
    
        /// <summary>
        /// Determines whether this instance has subscription the specified subscriptionType.
        /// </summary>
        /// <param name="subscriptionType">Type of the subscription.</param>
        /// <returns>
        /// True if there is a subscription fo the specified type, false if no subscriptions exist.
        /// </returns>
        public override bool HasSubscription(SubscriptionType subscriptionType)
        {
            // Only RTX counts as held; xFill is listed as supported but this returns false for it
            // and for any other type.
            if (subscriptionType == SubscriptionTypeGnss.RTX)
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Gets the subscription.
        /// </summary>
        /// <param name="subscriptionType">The subscription to query.</param>
        /// <returns>
        /// Null if no subscription exists, an ISubscription if one does exist.
        /// </returns>
        public override ISubscription GetSubscription(SubscriptionType subscriptionType)
        {
            if (this.HasSubscription(subscriptionType))
            {
                // A new object is built on every call, so both dates move with the clock and two
                // calls never return equal dates. The span is thirty days from the moment of the
                // call.
                return new Subscription(subscriptionType, DateTime.Now, DateTime.Now.AddDays(30), string.Empty);
            }

            // Callers must handle null for every type but RTX.
            return null;
        }
    }
}
