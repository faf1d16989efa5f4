using Brimeto.Brasatec.Interfaces.Subscriptions;
using System;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Subscriptions
{
    /// <summary>
    /// Represents information about a subscription.
    /// </summary>
    public class Subscription : ISubscription
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="Subscription"/> class.
        /// </summary>
        /// <param name="subscriptionType">Type of the subscription.</param>
        /// <param name="start">The start.</param>
        /// <param name="end">The end.</param>
        /// <param name="option">The option.</param>
        public Subscription(SubscriptionType subscriptionType, DateTime start, DateTime end, string option)
        {
            // The values are stored exactly as given; nothing checks that start comes before end
            // or that option is non-null.
            End = end;
            Start = start;
            Option = option;
            SubscriptionType = subscriptionType;
        }

        /// <summary>
        /// Gets the type of the subscription.
        /// </summary>
        /// <value>
        /// The type of the subscription.
        /// </value>
        public SubscriptionType SubscriptionType { get; private set; }

        /// <summary>
        /// Gets the start date of the subscription.
        /// </summary>
        /// <value>
        /// The start date of the subscription.
        /// </value>
        public DateTime Start { get; private set; }

        /// <summary>
        /// Gets the end date of the subscription.
        /// </summary>
        /// <value>
        /// The end date of the subscription.
        /// </value>
        public DateTime End { get; private set; }

        /// <summary>
        /// Gets the option.
        /// </summary>
        /// <value>
        /// The option.
        /// </value>
        public string Option { get; private set; }
    }
}
