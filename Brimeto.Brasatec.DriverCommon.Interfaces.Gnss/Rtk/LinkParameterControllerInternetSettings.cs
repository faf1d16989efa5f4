using System;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    /// <summary>
    /// Implementation of an <see cref="ILinkParameterControllerInternetSettings"/>.
    /// </summary>
    /// <remarks>This implementation can be used to set the port type for a connection to a Brimeto internet connection.</remarks>
    public class LinkParameterControllerInternetSettings : ILinkParameterControllerInternetSettings
    {
        /// <summary>
        /// The reconnect function
        /// </summary>
        private readonly Action _reconnectMethod;

        /// <summary>
        /// Backing field for property <seealso cref="IsReconnectSupported"/>
        /// </summary>
        private bool _isReconnectSupported;

        /// <summary>
        /// The event handler
        /// </summary>
        private EventHandler<EventArgs> _connectionLost;

        /// <summary>
        /// Backing field for <see cref="Communicator"/> property
        /// </summary>
        private ITCPCommunicator _communicator;

        /// <summary>
        /// Gets the link parameter type.
        /// </summary>
        /// <value>The type.</value>
        public LinkParameterType Type => LinkParameterType.CONTROLLERINTERNET;

        /// <summary>
        /// Occurs when connection is losed.
        /// </summary>
        public virtual event EventHandler<EventArgs> ConnectionLost
        {
            add
            {
                // The add is lock-free: the new delegate is combined with the snapshot and stored
                // only if no other thread has changed the field in the meantime.
                var handler = _connectionLost;
                var assumedHandler = default(EventHandler<EventArgs>);

                do
                {
                    assumedHandler = handler;
                    // CompareExchange returns the value it found; if that differs from the
                    // snapshot, another thread won the race, and the loop combines again with the
                    // newer list so no subscriber is lost.
                    handler = System.Threading.Interlocked.CompareExchange(ref _connectionLost, (EventHandler<EventArgs>)Delegate.Combine(assumedHandler, value), assumedHandler);
                } while (assumedHandler != handler);
            }
            remove
            {
                // Remove uses the same compare-and-retry loop as add, so a subscribe and an
                // unsubscribe racing each other cannot overwrite one another.
                var handler = _connectionLost;
                var assumedHandler = default(EventHandler<EventArgs>);

                do
                {
                    assumedHandler = handler;
                    // Delegate.Remove returns null once the last handler is gone, so the field
                    // goes back to null and OnConnectionLost raises nothing.
                    handler = System.Threading.Interlocked.CompareExchange(ref _connectionLost, (EventHandler<EventArgs>)Delegate.Remove(assumedHandler, value), assumedHandler);
                }
                while (assumedHandler != handler);
            }

        }

        /// <summary>
        /// Gets a value indicating whether reconnect is supported.
        /// </summary>
        /// <value><c>true</c> if reconnect is supported; otherwise, <c>false</c>.</value>
        public bool IsReconnectSupported
        {
            get => _isReconnectSupported;

            private set => _isReconnectSupported = value;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="LinkParameterControllerInternetSettings"/> class.
        /// </summary>
        public LinkParameterControllerInternetSettings(Action reconnectMethod)
        {
            // Remember the method
            _reconnectMethod = reconnectMethod;
            // Reconnect support is taken from whether a delegate was given, so passing null gives
            // an instance whose ReconnectLink always throws.
            IsReconnectSupported = _reconnectMethod != null;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="LinkParameterControllerInternetSettings"/> class.
        /// </summary>
        protected LinkParameterControllerInternetSettings(bool isReconnectSupported)
        {
            // This path can report reconnect as supported while storing no delegate, so
            // ReconnectLink still throws unless a derived class overrides it.
            IsReconnectSupported = isReconnectSupported;
            _reconnectMethod = null;
        }

        /// <summary>
        /// Raises the <see cref="E:ConnectionLost"/> event.
        /// </summary>
        public virtual void OnConnectionLost()
        {
            // A local copy is read so that a handler removed on another thread between the null
            // check and the call cannot cause a null reference.
            var copy = _connectionLost;
            if (copy != null)
            {
                copy(this, EventArgs.Empty);
            }
        }

        /// <summary>
        /// Initiates a connection as client to the rover.
        /// </summary>
        /// <remarks>The function <see cref="ReconnectLink"/> invokes the reconnect method given at construction.</remarks>
        public virtual void ReconnectLink()
        {
            // The flag and the delegate are checked separately because the protected constructor
            // can set the flag to true while leaving the delegate null.
            if (!IsReconnectSupported)
            {
                throw new NotSupportedException("ReconnectControllerInternet is not supported.");
            }

            if (_reconnectMethod == null)
            {
                throw new NotSupportedException("ReconnectControllerInternet is not supported.");
            }

            // Invoke delegate
            _reconnectMethod();
        }

        /// <summary>
        /// Initializes an asynchronous request to connect to rover.
        /// </summary>
        /// <remarks>The function <see cref="BeginReconnectLink(AsyncCallback, object)"/> starts an asynchronous request to reconnect to the rover. 
        /// When the function returns, the request may not be completed. Use the callback function
        /// to be notified of its completion.
        /// </remarks>
        /// <param name="asyncCallback">The delegate which has to be called when the request is completed.</param>
        /// <param name="state">Optional custom parameter that is stored in the async result and might be used by the EndReconnectLink method.</param>
        /// <returns>The result interface of the asynchronous request.</returns>
        public IAsyncResult BeginReconnectLink(AsyncCallback asyncCallback, object state)
        {
            // Exceptions thrown by ReconnectLink, including NotSupportedException, surface through
            // the async result, not from this call.
            return AsyncHelper.BeginMethod(ReconnectLink, asyncCallback, state);
        }

        /// <summary>
        /// Initializes an asynchronous request to connect to rover.
        /// </summary>
        /// <remarks>See <see cref="BeginReconnectLink(AsyncCallback,Object)"/> for more description.</remarks>
        /// <param name="asyncCallback">The delegate which has to be called when the request is completed.</param>
        /// <returns>The result interface of the asynchronous request.</returns>
        public IAsyncResult BeginReconnectLink(AsyncCallback asyncCallback)
        {
            return AsyncHelper.BeginMethod(ReconnectLink, asyncCallback, null);
        }

        /// <summary>
        /// Returns the result of an asynchronous request to reconnect the service.
        /// </summary>
        /// <remarks>The function <see cref="EndReconnectLink"/> blocks until the request is completed and returns the result.
        /// </remarks>
        /// <param name="asyncResult">The result object for the asynchronous command started by <see cref="BeginReconnectLink(AsyncCallback)"/>.</param>
        public void EndReconnectLink(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Gets or sets the communicator.
        /// </summary>
        /// <value>The communicator.</value>
        public virtual ITCPCommunicator Communicator
        {
            get => _communicator;

            set => _communicator = value;
        }
    }
}
