using System;

namespace Brimeto.Brasatec.Interfaces.Subscriptions
{
    public interface ISubscription
    {
        DateTime End { get; }

        string Option { get; }

        DateTime Start { get; }

        SubscriptionType SubscriptionType { get; }
    }
}
