namespace Brimeto.Brasatec.DriverProxy.Common.Bridge
{
    /// <summary>
    ///     Interface to a class that holds a proxy object
    /// </summary>
    /// <typeparam name="TProxyType">Type of the Proxy that is used</typeparam>
    public interface IProxyObjectHolder<TProxyType>
    {
        /// <summary>
        ///     Property to return the proxy object
        /// </summary>
        TProxyType ProxyObject
        {
            get;
        }

        /// <summary>
        /// Reloads the holder's own values from the proxy object.
        /// </summary>
        void UpdateFromProxy();
    }
}
