/*
 * Spatial scan resolution whose interval and limits come from the proxy's spatial value set. The
 * interval is also mirrored into the base class, once at construction and again on each
 * UpdateFromProxy call.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.Scanner;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Scanner.Wrapper;

namespace Metadata
{
	internal class SpatialResolution : ResolutionSpatial, IProxyObjectHolder<IScanResolutionProxy>
	{
		public override double IntervalInMeter
		{
			get
			{
				return ValueSet.getIntervalInMeter();
			}
			set
			{
				// Updates the base copy before the proxy, so both hold the written value.
				base.IntervalInMeter = value;
				ValueSet.setIntervalInMeter(value);
			}
		}

		public override double ResolutionMax => ValueSet.getResolutionMax();

		public override double ResolutionMin => ValueSet.getResolutionMin();

		public IScanResolutionProxy ProxyObject { get; }

		protected internal SpatialResolution(IScanResolutionProxy proxyObject)
		{
			ProxyObject = proxyObject;
			UpdateFromProxy();
		}

		public void UpdateFromProxy()
		{
			base.IntervalInMeter = ValueSet.getIntervalInMeter();
		}

		/// <summary>
		/// Resolved from ProxyObject on every access. This is why the constructor must assign
		/// ProxyObject before calling UpdateFromProxy.
		/// </summary>
		private IResolutionSpatialProxy ValueSet => IScanResolutionProxy.getResolutionSpatial(ProxyObject);
	}
}
