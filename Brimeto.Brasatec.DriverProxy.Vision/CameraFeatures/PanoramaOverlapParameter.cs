/*
 * Exposes the panorama overlap setting by forwarding Overlap reads and writes straight to the
 * proxy's panorama overlap sub-object. The reported bounds come from constants rather than from
 * the proxy.
 */
using System;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;

namespace CameraFeatures
{
	internal class PanoramaOverlapParameter : ICaptureParameterPanoramaOverlap, IProxyObjectHolder<ICaptureParameterProxy>
	{
		private readonly int overlapMaximum;

		private readonly int overlapMinimum;
		private readonly ICaptureParameterProxy proxyObject;

		public PanoramaOverlapParameter(ICaptureParameterProxy proxyObject)
		{
			this.proxyObject = proxyObject;
			// The bounds are fixed here at 0 and 100 and are never read from the proxy. The
			// Overlap setter forwards its value without comparing it to them.
			overlapMaximum = 100;
			overlapMinimum = 0;
		}

		public CaptureParameterType Type
		{
			get { return CaptureParameterType.PanoramaOverlap; }
		}

		public int Overlap
		{
			get { return ICaptureParameterProxy.getCaptureParameterPanoramaOverlap(ProxyObject).getOverlap(); }
			set { ICaptureParameterProxy.getCaptureParameterPanoramaOverlap(ProxyObject).setOverlap(value); }
		}

		public int OverlapMaximum
		{
			get { return overlapMaximum; }
		}

		public int OverlapMinimum
		{
			get { return overlapMinimum; }
		}

		public ICaptureParameterProxy ProxyObject
		{
			get { return proxyObject; }
		}

		public void UpdateFromProxy()
		{
		}
	}
}
