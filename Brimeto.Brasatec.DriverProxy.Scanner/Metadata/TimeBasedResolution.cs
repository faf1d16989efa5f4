/*
 * Time-based scan resolution that converts between TimeSpan and the proxy's whole-millisecond
 * integers for the time limit and its bounds.
 */
using System;
using Brimeto.Brasatec.DriverCommon.Interfaces.Scanner;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Scanner.Wrapper;

namespace Metadata
{
	internal class TimeBasedResolution : ResolutionTimeBased, IProxyObjectHolder<IScanResolutionProxy>
	{
		public override TimeSpan TimeLimit
		{
			get
			{
				return TimeSpan.FromMilliseconds(ValueSet.getTimeLimit());
			}
			set
			{
				// The cast drops fractions. For example, 1.5 ms is sent as 1, so reading the value
				// back gives 1 ms.
				ValueSet.setTimeLimit((int)value.TotalMilliseconds);
			}
		}

		public override TimeSpan TimeLimitMax => TimeSpan.FromMilliseconds(ValueSet.getTimeLimitMax());

		public override TimeSpan TimeLimitMin => TimeSpan.FromMilliseconds(ValueSet.getTimeLimitMin());

		public IScanResolutionProxy ProxyObject { get; }

		public TimeBasedResolution(IScanResolutionProxy proxyObject)
		{
			ProxyObject = proxyObject;
		}

		public void UpdateFromProxy()
		{
			// Copies the proxy's limit into the base class. The overridden getter still reads the
			// proxy directly.
			base.TimeLimit = TimeSpan.FromMilliseconds(ValueSet.getTimeLimit());
		}

		/// <summary>
		/// Resolved from ProxyObject each time it is used.
		/// </summary>
		private IResolutionTimeBasedProxy ValueSet => IScanResolutionProxy.getResolutionTimeBased(ProxyObject);
	}
}
