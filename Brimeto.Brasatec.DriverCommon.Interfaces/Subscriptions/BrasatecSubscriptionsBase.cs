using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Subscriptions;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Subscriptions
{
    /// <summary>
    /// <Para>Subscription are specific option that require licensing for enhanced functionality beyond the available hardware capabilities. 
    /// The IBrasatecSubscriptions interface enables developers to enumerate the support features on a connection and to request specific functionality.
    /// </Para>
    /// </summary>
    public abstract class BrasatecSubscriptionsBase : IBrasatecSubscriptions
    {
        /// <summary>
        /// Gets a list of supported capabilities
        /// </summary>
        /// <remarks>This method enumerates the list of supported subscriptions.</remarks>
        /// <returns>Returns a list of supported subscriptions.</returns>
        public abstract IEnumerable<SubscriptionType> ListSupportedSubscriptionTypes();

        /// <summary>
        /// Determines whether the subscription is available.
        /// </summary>
        /// <param name="subscriptionType">The subscription type.</param>
        /// <returns><c>true</c> if the subscription is available; otherwise, <c>false</c>.</returns>
        public abstract bool HasSubscription(SubscriptionType subscriptionType);

        /// <summary>
        /// Gets the subscription information.
        /// </summary>
        /// <param name="subscriptionType">Type of the subscription.</param>
        /// <returns></returns>
        public abstract ISubscription GetSubscription(SubscriptionType subscriptionType);

        /// <summary>
        /// Gets the type of an interface.
        /// </summary>
        public InterfaceType InterfaceType
        {
            // This value is fixed and not virtual, so every derived class reports itself as a
            // Subscriptions interface.
            get { return InterfaceType.Subscriptions; }
        }

        /// <summary>
        /// Gets the subscription information.
        /// </summary>
        /// <param name="subscriptionType">Type of the subscription.</param>
        /// <typeparam name="TSubscription">The Subscription.</typeparam>
        /// <returns>The subscription information.</returns>
        public virtual TSubscription GetSubscription<TSubscription>(SubscriptionType<TSubscription> subscriptionType)
            where TSubscription : ISubscription
        {
            // The typed request is converted to the plain SubscriptionType and handed to the
            // abstract lookup; the result is then cast, so a derived class that returns a
            // different ISubscription type for this key makes the cast throw.
            return (TSubscription)GetSubscription((SubscriptionType)subscriptionType);
        }

        /// <summary>
        /// Begins the get subscription.
        /// </summary>
        /// <param name="subscriptionType">Type of the subscription.</param>
        /// <param name="callback">The callback.</param>
        /// <param name="state">The state.</param>
        /// <returns></returns>
        public virtual IAsyncResult BeginGetSubscription<TSubscription>(SubscriptionType<TSubscription> subscriptionType, AsyncCallback callback, object state) where TSubscription : class, ISubscription
        {
            // Both type arguments are given explicitly so that the helper binds to the generic
            // GetSubscription overload that takes the typed request.
            return AsyncHelper.BeginMethod<SubscriptionType<TSubscription>, TSubscription>(GetSubscription<TSubscription>, subscriptionType, callback, state);
        }

        /// <summary>
        /// Begins the get subscription.
        /// </summary>
        /// <param name="subscriptionType">Type of the subscription.</param>
        /// <param name="callback">The callback.</param>
        /// <returns></returns>
        public virtual IAsyncResult BeginGetSubscription<TSubscription>(SubscriptionType<TSubscription> subscriptionType, AsyncCallback callback) where TSubscription : class, ISubscription
        {
            // This overload passes a null state, so AsyncState will be null for operations started
            // through it.
            return BeginGetSubscription(subscriptionType, callback, null);
        }

        /// <summary>
        /// Ends the get subscription.
        /// </summary>
        /// <param name="asyncResult">The async result.</param>
        /// <returns></returns>
        public virtual TSubscription EndGetSubscription<TSubscription>(IAsyncResult asyncResult) where TSubscription : class, ISubscription
        {
            // TSubscription must match the type used in BeginGetSubscription, since the helper
            // returns the stored result as that type.
            return AsyncHelper.EndMethod<TSubscription>(asyncResult);
        }
    }
}
