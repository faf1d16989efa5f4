/*
 * Exposes a capture parameter's panorama resolution, forwarding each query and change to the
 * wrapped proxy's panorama resolution sub-object. It translates between the public
 * PanoramaResolution enum and PanoramaResolutionProxy values with a private three-entry mapping
 * table. Because no value is stored locally, the Resolution property and support checks read the
 * proxy on every access.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Panorama;

namespace CameraFeatures
{
	internal class PanoramaResolutionParameter : ICaptureParameterPanoramaResolution, IProxyObjectHolder<ICaptureParameterProxy>
	{
		private readonly ICaptureParameterProxy proxy;

		public PanoramaResolutionParameter(ICaptureParameterProxy proxy)
		{
			this.proxy = proxy;
		}

		public CaptureParameterType Type
		{
			get { return CaptureParameterType.PanoramaResolution; }
		}

		/// <summary>
		/// This is a deferred iterator: nothing is fetched until the first MoveNext, and each
		/// enumeration queries the proxy again. Each proxy value is mapped back to the enum as it
		/// is yielded.
		/// </summary>
		public IEnumerable<PanoramaResolution> ListSupportedResolutions()
		{
			using (var enumerator = ICaptureParameterProxy.
									  getCaptureParameterPanoramaResolution(ProxyObject).
									  listSupportedResolutions().
									  GetEnumerator())
			{
				while(enumerator.MoveNext())
				{
					PanoramaResolution mappedCall = PanoramaResolutionMap.
											Map.MapValueToKey(enumerator.Current);
					yield return mappedCall;
				}
			}
		}

		public bool IsSupported(PanoramaResolution panoramaResolution)
		{
			var mappedCall = PanoramaResolutionMap.
										Map.MapKeyToValue(panoramaResolution);
			bool methodeCallValue = ICaptureParameterProxy.
									  getCaptureParameterPanoramaResolution(ProxyObject).
									  isSupported(mappedCall);
			return methodeCallValue;
		}

		public PanoramaResolution Resolution
		{
			get { return PanoramaResolutionMap.Map.MapValueToKey(
				ICaptureParameterProxy.
					getCaptureParameterPanoramaResolution(ProxyObject).
					getResolution());
			}
			// The enum is mapped to its proxy form before the call; for example, Fine becomes
			// PanoramaResolution_Fine.
			set
			{
				ICaptureParameterProxy.
					getCaptureParameterPanoramaResolution(ProxyObject).
					setResolution(PanoramaResolutionMap.Map.MapKeyToValue(value));
			}
		}

		public ICaptureParameterProxy ProxyObject
		{
			get { return proxy; }
		}

		/// <summary>
		/// There is nothing to refresh, since every member reads through the proxy.
		/// </summary>
		public void UpdateFromProxy()
		{
		}

		private class PanoramaResolutionMap : MappingTable<PanoramaResolutionMap, PanoramaResolution, PanoramaResolutionProxy>
		{
			protected override void Fill()
			{
				Add(PanoramaResolution.Coarse, PanoramaResolutionProxy.PanoramaResolution_Coarse);
				Add(PanoramaResolution.Medium, PanoramaResolutionProxy.PanoramaResolution_Medium);
				Add(PanoramaResolution.Fine, PanoramaResolutionProxy.PanoramaResolution_Fine);
			}
		}
	}
}
