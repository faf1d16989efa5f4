/*
 * Wraps a native duration log parameter. Setting Duration updates the managed value and forwards
 * it to native, and UpdateFromProxy copies the native duration into the managed base.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
	class LogDurationParameterProxy : LogDurationParameter, IProxyObjectHolder<ILogParameterProxy>
    {

        #region Constructors

		public LogDurationParameterProxy(ILogParameterProxy proxyObject)
		{
			// Native values are not read here; Duration keeps its base default until
			// UpdateFromProxy runs.
			this.ProxyObject = proxyObject;
		}

        #endregion

        #region CSharpToCPlus
        public override uint Duration
        {
            get { return base.Duration; }
            set
            {
                base.Duration = value;
                this.DurationParameterProxy.setDuration(value);
            }
        }
		#region properties

		private ILogDurationParameterProxy DurationParameterProxy
		{
			// Resolved through ProxyObject on every access.
			get { return ILogParameterProxy.getLogDurationParameter(this.ProxyObject); }
		}

        public ILogParameterProxy ProxyObject { get; private set; }
		#endregion
		#endregion
		#region Methods

		public void UpdateFromProxy()
        {
            // Assigns the base directly so the value read is not sent back to native.
            base.Duration = this.DurationParameterProxy.getDuration();
        }

        #endregion
    }

}
