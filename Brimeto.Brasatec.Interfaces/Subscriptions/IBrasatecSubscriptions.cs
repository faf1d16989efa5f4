using Brimeto.Brasatec.Interfaces;
using System;
using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.Subscriptions
{
    public interface IBrasatecSubscriptions : IBrasatecInterface
    {
        IAsyncResult BeginGetSubscription<TSubscription>(SubscriptionType<TSubscription> subscriptionType, AsyncCallback callback) where TSubscription : class, ISubscription;

        IAsyncResult BeginGetSubscription<TSubscription>(SubscriptionType<TSubscription> subscriptionType, AsyncCallback callback, object state) where TSubscription : class, ISubscription;

        TSubscription EndGetSubscription<TSubscription>(IAsyncResult asyncResult) where TSubscription : class, ISubscription;

        ISubscription GetSubscription(SubscriptionType subscriptionType);

        TSubscription GetSubscription<TSubscription>(SubscriptionType<TSubscription> subscriptionType) where TSubscription : ISubscription;

        bool HasSubscription(SubscriptionType subscriptionType);

        IEnumerable<SubscriptionType> ListSupportedSubscriptionTypes();
    }
}
