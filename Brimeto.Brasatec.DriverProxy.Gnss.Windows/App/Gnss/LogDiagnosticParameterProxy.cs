/*
 * Keeps a managed diagnostic log parameter in step with its native counterpart. The constructor
 * loads Corrections, Diagnostics and PositionInterval from native, and each setter stores the
 * value locally and then sends it to native.
 */
using System.Linq;

using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
    class LogDiagnosticParameterProxy : LogDiagnosticParameter, IProxyObjectHolder<ILogParameterProxy>
    {
		private ILogParameterProxy proxyObject;

		#region Constructors

		public LogDiagnosticParameterProxy(ILogParameterProxy proxyObject)
		{
			// ProxyObject must be set before UpdateFromProxy, which reads through it.
			this.ProxyObject = proxyObject;

			// Update all local parameters from native log parameters.
			this.UpdateFromProxy();
		}

		#endregion

		#region CSharpToCPlus

		public override bool Corrections
        {
            get { return base.Corrections; }
            set
            {
                // Base is assigned before the native call, so the managed value has already
                // changed if that call throws.
                base.Corrections = value;
				this.DiagnosticParameterProxy.setCorrections(value);
			}
        }

        public override bool Diagnostics
        {
            get { return base.Diagnostics; }
            set
            {
                base.Diagnostics = value;
				this.DiagnosticParameterProxy.setDiagnostics(value);
			}
        }

        public override double PositionInterval
        {
            get { return base.PositionInterval; }
            set
            {
                base.PositionInterval = value;
				this.DiagnosticParameterProxy.setPositionInterval(value);
			}
        }


		#region properties

		private ILogDiagnosticParameterProxy DiagnosticParameterProxy
		{
			// Looked up from ProxyObject on each access, so UpdateFromProxy resolves it three
			// times.
			get => ILogParameterProxy.getLogDiagnosticParameter(this.ProxyObject);
		}

		public ILogParameterProxy ProxyObject
		{
			get => this.proxyObject;
			private set => this.proxyObject = value;
		}
		#endregion
		#endregion
		#region Methods

		public void UpdateFromProxy()
        {
            // Assigns the base members so the values read are not written back to native.
            base.Corrections = this.DiagnosticParameterProxy.getCorrections();
            base.Diagnostics = this.DiagnosticParameterProxy.getDiagnostics();
            base.PositionInterval = this.DiagnosticParameterProxy.getPositionInterval();
        }

        #endregion
    }

}
