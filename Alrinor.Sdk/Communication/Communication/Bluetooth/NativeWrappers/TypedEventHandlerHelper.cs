/*
 * Maps each wrapper-level EventHandler to the native TypedEventHandler created for it. This lets a
 * caller subscribe the native handler, find that same instance again later to unsubscribe it, and
 * fan a wrapper-typed event out to every registered wrapper handler.
 */
using System;
using System.Collections.Generic;
using Windows.Foundation;

namespace Alrinor.Sdk.Communication.Communication.Bluetooth.NativeWrappers
{
    internal class TypedEventHandlerHelper<TOriginalSender, TOriginalArgs, TWrapperArgs>
    {
        public TypedEventHandler<TOriginalSender, TOriginalArgs> Add(EventHandler<TWrapperArgs> wrapperHandler, Action<TOriginalSender, TOriginalArgs> originalHandler)
        {
            TypedEventHandler<TOriginalSender, TOriginalArgs> handler = (sender, args) =>
            {
                originalHandler(sender, args);
            };

            // Dictionary.Add throws if an equal wrapper handler is already registered, so each
            // wrapper handler can be added only once until it is removed.
            _invocationList.Add(wrapperHandler, handler);

            return handler;
        }

        public bool Remove(EventHandler<TWrapperArgs> wrapperHandler, out TypedEventHandler<TOriginalSender, TOriginalArgs> handler)
        {
            // Hands back the stored native handler so the caller can detach that exact delegate
            // from the native event.
            if (!_invocationList.TryGetValue(wrapperHandler, out handler))
            {
                return false;
            }

            _invocationList.Remove(wrapperHandler);
            return true;
        }

        public void Raise(DeviceWatcherWrapperBase sender, TWrapperArgs args)
        {
            foreach (KeyValuePair<EventHandler<TWrapperArgs>, TypedEventHandler<TOriginalSender, TOriginalArgs>> invocation in _invocationList)
            {
                invocation.Key?.Invoke(sender, args);
            }
        }

        private readonly IDictionary<EventHandler<TWrapperArgs>, TypedEventHandler<TOriginalSender, TOriginalArgs>> _invocationList = new Dictionary<EventHandler<TWrapperArgs>, TypedEventHandler<TOriginalSender, TOriginalArgs>>();
    }
}
