/*
 * Speed scan resolution that forwards frequency, vertical speed and their bounds to the proxy's
 * speed value set on every get and set, keeping no local copy.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.Scanner;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Scanner.Wrapper;

namespace Metadata
{
	internal class SpeedResolution : ResolutionSpeed, IProxyObjectHolder<IScanResolutionProxy>
	{
		public IScanResolutionProxy ProxyObject { get; private set; }

		public SpeedResolution(IScanResolutionProxy proxyObject)
		{
			ProxyObject = proxyObject;
		}

		/// <summary>
		/// Left empty because no property here caches proxy values; every read already goes to the
		/// proxy.
		/// </summary>
		public void UpdateFromProxy()
		{
		}

		public override double Frequency
		{
			get
			{
				return ValueSet.getFrequency();
			}
			set
			{
				// No range check is made here; callers can read the bounds from FrequencyMin and
				// FrequencyMax.
				ValueSet.setFrequency(value);
			}
		}

		public override double FrequencyMax => ValueSet.getFrequencyMax();

		public override double FrequencyMin => ValueSet.getFrequencyMin();

		public override double VerticalSpeed
		{
			get
			{
				return ValueSet.getVerticalSpeed();
			}
			set
			{
				ValueSet.setVerticalSpeed(value);
			}
		}

		public override double VerticalSpeedMax => ValueSet.getVerticalSpeedMax();

		public override double VerticalSpeedMin => ValueSet.getVerticalSpeedMin();

		/// <summary>
		/// Looked up from ProxyObject on each access, so values always reflect the proxy's current
		/// state.
		/// </summary>
		private IResolutionSpeedProxy ValueSet => IScanResolutionProxy.getResolutionSpeed(ProxyObject);
	}
}
