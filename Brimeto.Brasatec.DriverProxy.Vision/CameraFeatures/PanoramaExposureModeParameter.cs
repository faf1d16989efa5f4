/*
 * Exposes a capture parameter's panorama exposure mode by forwarding every read, write and support
 * query to the wrapped proxy. It translates between the public PanoramaExposureMode enum and
 * PanoramaExposureModeProxy values through a private two-entry mapping table. Nothing is cached:
 * each call fetches the panorama exposure sub-object from the proxy again, so results track the
 * proxy's current state.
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
	internal class PanoramaExposureModeParameter : ICaptureParameterPanoramaExposureMode, IProxyObjectHolder<ICaptureParameterProxy>
	{
		private readonly ICaptureParameterProxy proxy;

		public PanoramaExposureModeParameter(ICaptureParameterProxy proxy)
		{
			this.proxy = proxy;
		}

		public CaptureParameterType Type
		{
			get { return CaptureParameterType.PanoramaExposureMode; }
		}

		/// <summary>
		/// This is a lazy iterator: the proxy is queried only when enumeration starts, and again on
		/// each new enumeration. The using block disposes the proxy's enumerator even if the caller
		/// stops early, because breaking out of a foreach disposes this iterator.
		/// </summary>
		public IEnumerable<PanoramaExposureMode> ListSupportedExposureModes()
		{
			using (var enumerator = ICaptureParameterProxy.
									  getCaptureParameterPanoramaExposureMode(ProxyObject).
									  listSupportedExposureModes().
									  GetEnumerator())
			{
				while(enumerator.MoveNext())
				{
					PanoramaExposureMode mappedCall = PanoramaExposureModeMap.
											Map.MapValueToKey(enumerator.Current);
					yield return mappedCall;
				}
			}
		}

		/// <summary>
		/// The enum is converted to its proxy value before the question is asked, so Auto is
		/// checked as PanoramaExposure_Auto.
		/// </summary>
		public bool IsSupported(PanoramaExposureMode panoramaExposureMode)
		{
			var mappedCall = PanoramaExposureModeMap.
										Map.MapKeyToValue(panoramaExposureMode);
			bool methodeCallValue = ICaptureParameterProxy.
									  getCaptureParameterPanoramaExposureMode(ProxyObject).
									  isSupported(mappedCall);
			return methodeCallValue;
		}

		public PanoramaExposureMode ExposureMode
		{
			get { return PanoramaExposureModeMap.Map.MapValueToKey(
				ICaptureParameterProxy.
					getCaptureParameterPanoramaExposureMode(ProxyObject).
					getExposureMode());
			}
			set
			{
				ICaptureParameterProxy.
					getCaptureParameterPanoramaExposureMode(ProxyObject).
					setExposureMode(PanoramaExposureModeMap.Map.MapKeyToValue(value));
			}
		}

		public ICaptureParameterProxy ProxyObject
		{
			get { return proxy; }
		}

		/// <summary>
		/// There is nothing to refresh, since every member reads through the proxy on each access.
		/// </summary>
		public void UpdateFromProxy()
		{
		}

		private class PanoramaExposureModeMap : MappingTable<PanoramaExposureModeMap, PanoramaExposureMode, PanoramaExposureModeProxy>
		{
			protected override void Fill()
			{
				Add(PanoramaExposureMode.Auto, PanoramaExposureModeProxy.PanoramaExposure_Auto);
				Add(PanoramaExposureMode.Fixed, PanoramaExposureModeProxy.PanoramaExposure_Fixed);
			}
		}
	}
}
