using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Files;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
    /// <summary>
    /// Represents a file info object stored on the GNSS receiver.
    /// </summary>
    internal class ReceiverFileInfoAdapter : ReceiverFileInfo, IProxyObjectHolder<ReceiverFileInfoProxy>
    {
        /// <summary>
        /// Proxy object
        /// </summary>
        private  ReceiverFileInfoProxy _proxyObject;

        /// <summary>
        /// Instantiates a ReceiverFileInfoAdapter instance using a proxy object.
        /// </summary>
        /// <param name="proxyObject">Proxy object.</param>
        public ReceiverFileInfoAdapter(ReceiverFileInfoProxy proxyObject)
        {
            // The proxy must be set first because UpdateFromProxy reads from it; a null proxy
            // makes that call throw.
            ProxyObject = proxyObject;
            UpdateFromProxy();
        }

        /// <see cref="IProxyObjectHolder{T}.ProxyObject"/>
        public ReceiverFileInfoProxy ProxyObject 
        { 
            get
            {
                return _proxyObject;
            }
            private set
            {
                _proxyObject = value;
            }
        }


        /// <see cref="IProxyObjectHolder{T}.UpdateFromProxy"/>
        public void UpdateFromProxy()
        {
            // The creation time is seconds since 1970-01-01, so 3600 gives 1970-01-01 01:00:00
            // with DateTime Kind Unspecified.
            var posixTimeStampStart = new System.DateTime(1970, 1, 1, 0, 0, 0);
            Created = posixTimeStampStart.AddSeconds(ProxyObject.getCreated());

            // Properties are copied now, so they reflect the proxy only as of the last call to
            // this method.
            Size = ProxyObject.getSize();

            FileName = ProxyObject.getFileName();
        }
    }
}
