/*
 * Base for a diagnostics interface that exchanges raw command byte arrays tagged with numeric ids;
 * derived classes implement the blocking SendSetCommand and SendGetCommand. Each Begin method
 * forwards its arguments, callback and state to AsyncHelper around the matching synchronous
 * method. Each End method gets the outcome back from AsyncHelper; for the get variant that outcome
 * is the response bytes. Subscribers to RawMessageReceived are kept in one delegate field that is
 * updated without locks.
 */
using System;
using Brimeto.Brasatec.Interfaces.Diagnostics;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Diagnostics
{
    /// <summary>
    /// Abstract base class for an brasatec diagnostics interface.
    /// </summary>
    public abstract class BrasatecDiagnosticsBase : IBrasatecDiagnostics
    {
        #region IInterface
        /// <inheritdoc />
        public InterfaceType InterfaceType { get { return InterfaceType.Diagnostics; } }
        #endregion IInterface

        /// <summary/>
        protected BrasatecDiagnosticsBase() { }

        /// <summary>
        /// Holds the combined delegate of every current subscriber; it is null while nobody is
        /// subscribed.
        /// </summary>
        private EventHandler<RawMessageArgs> _rawMessageReceived;
        /// <summary>
        /// Gets called when a new diagnostic message has been received.
        /// </summary>
        public virtual event EventHandler<RawMessageArgs> RawMessageReceived
        {
            add
            {
                EventHandler<RawMessageArgs> oldHandler;
                EventHandler<RawMessageArgs> newHandler;
                // Read the current delegate, build a new combined one, and publish it only if the
                // field still holds what was read. If another thread changed the field in between,
                // CompareExchange returns a different value and the loop retries, so a concurrent
                // subscription is not lost.
                do
                {
                    oldHandler = _rawMessageReceived;
                    newHandler = (EventHandler<RawMessageArgs>)Delegate.Combine(oldHandler, value);
                } while (System.Threading.Interlocked.CompareExchange(ref _rawMessageReceived, newHandler, oldHandler) != oldHandler);
            }
            remove
            {
                EventHandler<RawMessageArgs> oldHandler;
                EventHandler<RawMessageArgs> newHandler;
                // Same retry loop for removal. Delegate.Remove returns the list unchanged for a
                // handler that was never added, and it returns null once the last handler is
                // removed.
                do
                {
                    oldHandler = _rawMessageReceived;
                    newHandler = (EventHandler<RawMessageArgs>)Delegate.Remove(oldHandler, value);
                } while (System.Threading.Interlocked.CompareExchange(ref _rawMessageReceived, newHandler, oldHandler) != oldHandler);
            }
        }
        /// <inheritdoc />
        public virtual IAsyncResult BeginSendSetCommand(uint id, byte[] command, uint responseId, AsyncCallback callback)
        {
            // Overload without state, which passes null as the state object.
            return BeginSendSetCommand(id, command, responseId, callback, null);
        }
        /// <inheritdoc />
        public virtual IAsyncResult BeginSendSetCommand(uint id, byte[] command, uint responseId, AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod<uint, byte[], uint>(SendSetCommand, id, command, responseId, callback, state);
        }
        /// <inheritdoc />
        public abstract void SendSetCommand(uint id, byte[] command, uint responseId);
        /// <inheritdoc />
        public virtual void EndSendSetCommand(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }
        /// <inheritdoc />
        public virtual IAsyncResult BeginSendGetCommand(uint id, byte[] command, uint responseId, AsyncCallback callback)
        {
            return BeginSendGetCommand(id, command, responseId, callback, null);
        }
        /// <inheritdoc />
        public virtual IAsyncResult BeginSendGetCommand(uint id, byte[] command, uint responseId, AsyncCallback callback, object state)
        {
            // The fourth type argument is SendGetCommand's return type, so the response bytes
            // travel through the async result to EndSendGetCommand.
            return AsyncHelper.BeginMethod<uint, byte[], uint, byte[]>(SendGetCommand, id, command, responseId, callback, state);
        }
        /// <inheritdoc />
        public abstract byte[] SendGetCommand(uint id, byte[] command, uint responseId);
        /// <inheritdoc />
        public virtual byte[] EndSendGetCommand(IAsyncResult asyncResult)
        {
            return AsyncHelper.EndMethod<byte[]>(asyncResult);
        }
    }
}
