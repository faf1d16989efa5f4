/*
 * Wraps an ILogInfoProxy as a LogSessionName. The name is read from the proxy's log session once,
 * in the constructor, and the proxy object is kept so that holders can reach it through
 * ProxyObject.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
	internal class ProxyLogSessionName : LogSessionName, IProxyObjectHolder<ILogInfoProxy>
	{
		private ILogInfoProxy _proxyObject;

		public ProxyLogSessionName(ILogInfoProxy proxyObject)
		  : base(ILogInfoProxy.getLogSessionName(proxyObject).getName())
		{
			this.ProxyObject = proxyObject;
		}

		public ILogInfoProxy ProxyObject
		{
		  get
		  {
			return this._proxyObject;
		  }
		  private set
		  {
			this._proxyObject = value;
		  }
		}

		public void UpdateFromProxy()
		{
		}
	}
}
