/*
 * Mirrors a native fast-static time log parameter with three uint values, Time4SV, Time5SV and
 * Time6SV. The constructor stores the native parameter and then calls UpdateFromProxy. Each setter
 * writes the base value and then the same value to the native parameter, which is looked up
 * through ProxyObject on every access.
 */
using System.Linq;

using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
	partial class LogFastStaticTimeParameterProxy : LogFastStaticTimeParameter, IProxyObjectHolder<ILogParameterProxy>
	{
		private ILogParameterProxy proxyObject;

		#region Constructors

		public LogFastStaticTimeParameterProxy(ILogParameterProxy proxyObject)
		{
			// Assigned first because UpdateFromProxy and every setter reach native through
			// ProxyObject.
			this.ProxyObject = proxyObject;

			// Update all local parameters from native log parameters.
			this.UpdateFromProxy();
		}

		#endregion

		#region CSharpToCPlus

		public override uint Time4SV
        {
            get { return base.Time4SV; }
            set
            {
                // The managed value is set first and the native one second, the same order as the
                // other two setters.
                base.Time4SV = value;
				this.FastStaticTimeParameterProxy.setTime4SV(value);
			}
        }

        public override uint Time5SV
        {
            get { return base.Time5SV; }
            set
			{
				base.Time5SV = value;
				this.FastStaticTimeParameterProxy.setTime5SV(value);
			}
		}

        public override uint Time6SV
        {
            get { return base.Time6SV; }
            set
            {
                base.Time6SV = value;
				this.FastStaticTimeParameterProxy.setTime6SV(value);
			}
        }


		#region properties

		private ILogFastStaticTimeParameterProxy FastStaticTimeParameterProxy
		{
			get => ILogParameterProxy.getLogFastStaticTimeParameter(this.ProxyObject);
		}

		public ILogParameterProxy ProxyObject
		{
			get => this.proxyObject;
			private set => this.proxyObject = value;
		}
		#endregion
		#endregion
	}

}
