/*
 * Adapts a native scan-parameter proxy to IScanParameter by translating enums through mapping
 * tables and wrapping proxy frames, resolutions and estimates in managed objects. The constructor
 * calls UpdateFromProxy, which reads Frame and Resolution so both get cached. If the proxy held
 * none, a clone of its default is written back to it. The Frame and Resolution setters accept only
 * objects that hold a proxy themselves, and they pass that proxy to the native side so the cache
 * and the proxy stay in step. Estimates run either directly or through the Begin/End pair built on
 * AsyncHelper.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Scanner;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Utilities.Frame;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Scanner.Wrapper;
using Brimeto.Brasatec.Interfaces.Scanner;
using Brimeto.Brasatec.Interfaces.Scanner.Points;
using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Interfaces.Utilities.Types;

namespace Metadata;

internal class ScanParameterBridge : IScanParameter, IProxyObjectHolder<IScanParameterProxy>
{
	/// <summary>
	/// Holds three format pairs and is read in both directions: by the PointFormatType getter and
	/// setter and by ListAllPointFormatTypes.
	/// </summary>
	internal class PointFormatTypeMap : MappingTable<PointFormatTypeMap, PointFormatType, PointFormatTypeProxy>
	{
		protected override void Fill()
		{
			Add(PointFormatType.CartesianCoordinates, PointFormatTypeProxy.PointFormat_CartesianCoordinates);
			Add(PointFormatType.CartesianCoordinatesAndLuminance, PointFormatTypeProxy.PointFormat_CartesianCoordinatesAndLuminance);
			Add(PointFormatType.CartesianCoordinatesLuminanceRGB, PointFormatTypeProxy.PointFormat_CartesianCoordinatesLuminanceRGB);
		}
	}

	/// <summary>
	/// CreateScanResolution translates a requested type to its proxy value here, and
	/// ListAllScanResolutionTypes translates proxy values back.
	/// </summary>
	private class ResolutionTypeMap : MappingTable<ResolutionTypeMap, ResolutionType, ResolutionTypeProxy>
	{
		protected override void Fill()
		{
			Add(ResolutionType.Angular, ResolutionTypeProxy.ResolutionType_Angular);
			Add(ResolutionType.Spatial, ResolutionTypeProxy.ResolutionType_Spatial);
			Add(ResolutionType.PresetAngles, ResolutionTypeProxy.ResolutionType_PresetAngles);
			Add(ResolutionType.PresetSpatials, ResolutionTypeProxy.ResolutionType_PresetSpatials);
			Add(ResolutionType.TimeBased, ResolutionTypeProxy.ResolutionType_TimeBased);
			Add(ResolutionType.Speed, ResolutionTypeProxy.ResolutionType_Speed);
			Add(ResolutionType.PresetSpeed, ResolutionTypeProxy.ResolutionType_PresetSpeed);
		}
	}

	private readonly IScanParameterProxy _proxyObject;

	/// <summary>
	/// Stays null until Frame is first read or assigned; after that the getter never reloads it
	/// from the proxy.
	/// </summary>
	private IFrame _frame;

	private IScanResolution _resolution;

	/// <summary>
	/// Set only through the Manager setter.
	/// </summary>
	private IScanManagement _manager;

	public IFrame Frame
	{
		get
		{
			if (_frame == null)
			{
				// If the proxy has no frame, a clone of its default frame is used rather than the
				// default object itself.
				IFrameProxy frameProxy = _proxyObject.getFrame() ?? _proxyObject.getDefaultFrame().clone();
				_frame = Brimeto.Brasatec.DriverProxy.Common.Bridge.Utilities.Frame.Frame.MapFrame(frameProxy);
				// Writing the chosen proxy back makes the native object use the same frame the
				// cached wrapper reads, even when it came from the default.
				_proxyObject.setFrame(frameProxy);
			}
			return _frame;
		}
		set
		{
			// Only wrappers exposing an IFrameProxy can be handed to the native object; any other
			// IFrame is rejected before the cache changes.
			if (!(value is IProxyObjectHolder<IFrameProxy> proxyObjectHolder))
			{
				throw new ArgumentException("Unknown IFrame subclass", "value");
			}
			_frame = value;
			_proxyObject.setFrame(proxyObjectHolder.ProxyObject);
		}
	}

	public PointFormatType PointFormatType
	{
		get
		{
			return PointFormatTypeMap.Map.MapValueToKey(_proxyObject.getPointFormatType());
		}
		set
		{
			_proxyObject.setPointFormatType(PointFormatTypeMap.Map.MapKeyToValue(value));
		}
	}

	public IScanManagement Manager
	{
		get
		{
			// With no manager set, every read builds a new uncached manager from the proxy's scan
			// file path. Edits to it reach the proxy only if it is assigned back through the
			// setter.
			if (_manager == null)
			{
				return new ManagementExternalStorage
				{
					ScanFileFolder = _proxyObject.getScanFilePath()
				};
			}
			return _manager;
		}
		set
		{
			// Values that are not IManagementExternalStorage are ignored, leaving both the cache
			// and the proxy unchanged.
			if (value is IManagementExternalStorage managementExternalStorage)
			{
				_manager = value;
				_proxyObject.setScanFilePath(managementExternalStorage.ScanFileFolder);
			}
		}
	}

	public IScanResolution Resolution
	{
		get
		{
			if (_resolution == null)
			{
				// Same fallback as Frame: the proxy's resolution, else a clone of its default,
				// which is then stored on the proxy.
				IScanResolutionProxy scanResolutionProxy = _proxyObject.getResolution() ?? _proxyObject.getDefaultResolution().clone();
				_resolution = MapScanResolution(scanResolutionProxy);
				_proxyObject.setResolution(scanResolutionProxy);
			}
			return _resolution;
		}
		set
		{
			if (!(value is IProxyObjectHolder<IScanResolutionProxy> proxyObjectHolder))
			{
				throw new ArgumentException("Unknown subclass of IScanResolution", "value");
			}
			_resolution = value;
			_proxyObject.setResolution(proxyObjectHolder.ProxyObject);
		}
	}

	public ScanParameterBridge(IScanParameterProxy proxyObject)
	{
		_proxyObject = proxyObject;
		// Fills the Frame and Resolution caches at once, so a proxy without them gets defaults
		// during construction.
		UpdateFromProxy();
	}

	public IAsyncResult BeginEstimateScan(AsyncCallback callback, object state)
	{
		return AsyncHelper.BeginMethod(EstimateScan, callback, state);
	}

	public IFrame CreateScanFrame(FrameType scanFrameType)
	{
		// Creates a new frame of the mapped type without changing the current Frame.
		return Brimeto.Brasatec.DriverProxy.Common.Bridge.Utilities.Frame.Frame.MapFrame(_proxyObject.createScanFrame(Brimeto.Brasatec.DriverCommon.MappingTable<Frame.FrameTypeMap, FrameType, FrameTypeProxy>.Map.MapKeyToValue(scanFrameType)));
	}

	public IEnumerable<ScanManageType> ListSupportedScanManageTypes()
	{
		// CreateScanManager checks requests against this single supported type.
		yield return ScanManageType.ExternalStorage;
	}

	public IScanResolution CreateScanResolution(ResolutionType resolutionType)
	{
		return MapScanResolution(_proxyObject.createScanResolution(ResolutionTypeMap.Map.MapKeyToValue(resolutionType)));
	}

	private IScanResolution MapScanResolution(IScanResolutionProxy scanResolution)
	{
		// Chooses the wrapper class from the proxy's own resolution type; a type without a case
		// here throws.
		return scanResolution.getResolutionType() switch
		{
			ResolutionTypeProxy.ResolutionType_Angular => new ResolutionAngularAdapter(scanResolution), 
			ResolutionTypeProxy.ResolutionType_Spatial => new SpatialResolution(scanResolution), 
			ResolutionTypeProxy.ResolutionType_PresetAngles => new ResolutionPreset(scanResolution), 
			ResolutionTypeProxy.ResolutionType_Speed => new SpeedResolution(scanResolution), 
			ResolutionTypeProxy.ResolutionType_PresetSpeed => new ScanResolutionAdapter(scanResolution), 
			ResolutionTypeProxy.ResolutionType_TimeBased => new TimeBasedResolution(scanResolution), 
			_ => throw new ArgumentOutOfRangeException(), 
		};
	}

	public IScanEstimate EndEstimateScan(IAsyncResult asyncResult)
	{
		// Expects the IAsyncResult returned by BeginEstimateScan.
		return AsyncHelper.EndMethod<IScanEstimate>(asyncResult);
	}

	public IScanEstimate EstimateScan()
	{
		return MapScanEstimate(_proxyObject.estimateScan());
	}

	public bool SaveParameter()
	{
		// Returns false without calling the proxy.
		return false;
	}

	internal static IScanEstimate MapScanEstimate(IScanEstimateProxy scanEstimateProxy)
	{
		TimeEstimateProxy timeEstimate = scanEstimateProxy.getTimeEstimate();
		// Proxy times are seconds, so a remaining time of 90 becomes a TimeSpan of 1 min 30 s.
		// Point counts pass through unchanged.
		return new ScanEstimate(new Brimeto.Brasatec.Interfaces.Utilities.Time.TimeEstimate(TimeSpan.FromSeconds(timeEstimate.getTimeElapsed()), TimeSpan.FromSeconds(timeEstimate.getTimeRemaining()), TimeSpan.FromSeconds(timeEstimate.getPredictedDuration())), scanEstimateProxy.getPointsNumberScanned(), scanEstimateProxy.getPointsNumberRemaining(), scanEstimateProxy.getPointsNumberPredicted());
	}

	public IEnumerable<FrameType> ListAllFrameTypes()
	{
		// Copies the native vector into a list and disposes the enumerator, so callers never hold
		// a native enumerator.
		List<FrameType> list = new List<FrameType>();
		using FrameTypeVectorScanner.FrameTypeVectorScannerEnumerator frameTypeVectorScannerEnumerator = _proxyObject.listAllFrameTypes().GetEnumerator();
		while (frameTypeVectorScannerEnumerator.MoveNext())
		{
			FrameTypeProxy current = frameTypeVectorScannerEnumerator.Current;
			list.Add(Brimeto.Brasatec.DriverCommon.MappingTable<Frame.FrameTypeMap, FrameType, FrameTypeProxy>.Map.MapValueToKey(current));
		}
		return list;
	}

	public IEnumerable<PointFormatType> ListAllPointFormatTypes()
	{
		List<PointFormatType> list = new List<PointFormatType>();
		using PointFormatTypeVector.PointFormatTypeVectorEnumerator pointFormatTypeVectorEnumerator = _proxyObject.listAllPointFormatTypes().GetEnumerator();
		while (pointFormatTypeVectorEnumerator.MoveNext())
		{
			PointFormatTypeProxy current = pointFormatTypeVectorEnumerator.Current;
			list.Add(PointFormatTypeMap.Map.MapValueToKey(current));
		}
		return list;
	}

	public IEnumerable<ResolutionType> ListAllScanResolutionTypes()
	{
		List<ResolutionType> list = new List<ResolutionType>();
		using ResolutionTypeVector.ResolutionTypeVectorEnumerator resolutionTypeVectorEnumerator = _proxyObject.listAllScanResolutionTypes().GetEnumerator();
		while (resolutionTypeVectorEnumerator.MoveNext())
		{
			ResolutionTypeProxy current = resolutionTypeVectorEnumerator.Current;
			list.Add(ResolutionTypeMap.Map.MapValueToKey(current));
		}
		return list;
	}

	public IScanManagement CreateScanManager(ScanManageType manageType)
	{
		// Any accepted type yields a fresh external-storage manager with no folder set. It affects
		// the proxy only once it is assigned to Manager.
		if (!ListSupportedScanManageTypes().Contains(manageType))
		{
			throw new ArgumentException("Not supported ScanManageType");
		}
		return new ManagementExternalStorage();
	}

	public IScanParameterProxy ProxyObject => _proxyObject;

	public void UpdateFromProxy()
	{
		// The discarded reads only trigger lazy initialisation; once the caches are filled, a
		// later call does not refresh them from the proxy.
		_ = Frame;
		_ = Resolution;
	}
}
