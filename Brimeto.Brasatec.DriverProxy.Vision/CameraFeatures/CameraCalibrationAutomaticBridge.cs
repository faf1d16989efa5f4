/*
 * Adapts a driver-side automatic camera calibration proxy to the CameraCalibrationAutomatic type.
 * Most calls map interface enums to wrapper enums through the shared MappingTable maps
 * (CalibrationParameterMap and CalibrationRequirementMap), forward the call to the proxy, and map
 * the results back. Calibration steps are read from the proxy once and cached. The same StepMapper
 * converts both that cached list and the steps delivered by step-changed events. Subscriptions to
 * step changes are kept in a ListenerBridgeContainer of CalibrationStepChangedListener objects.
 */
#nullable enable
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.Vision.Calibration;

namespace CameraFeatures
{
	internal class CameraCalibrationAutomaticBridge : CameraCalibrationAutomatic
	{
		private readonly ICameraCalibrationAutomaticProxy proxy;

		private readonly StepMapper stepMapper;

		/// <summary>
		/// Cache of mapped steps; it stays null until Steps is first read.
		/// </summary>
		private List<ICalibrationStep>? steps;

		/// <summary>
		/// Holds the proxy step vector that the cached steps were built from.
		/// </summary>
		private ICalibrationStepVector? stepVector;

		private readonly ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener> stepChangedListeners;

		public sealed override IEnumerable<ICalibrationStep> Steps
		{
			get
			{
				// Once the list exists, later reads return it unchanged without calling the proxy
				// again.
				List<ICalibrationStep>? list = this.steps;
				if (list != null)
				{
					return list;
				}
				this.steps = new List<ICalibrationStep>();
				this.stepVector = this.proxy.getSteps();
				using Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationStepVector.ICalibrationStepVectorEnumerator enumerator = this.stepVector.GetEnumerator();
				while (enumerator.MoveNext())
				{
					Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationStepProxy current = enumerator.Current;
					// Each wrapper step goes through the shared StepMapper, the same instance that
					// subscribed listeners receive, so steps from both paths are mapped alike.
					this.steps.Add(this.stepMapper.MapStep(current));
				}
				return this.steps;
			}
		}

		public override event EventHandler<CalibrationStepChangedEventArgs>? CalibrationStepChanged
		{
			add
			{
				this.stepChangedListeners.Add(value);
				// After each subscription, the container's listener is handed this bridge's
				// StepMapper. This repeats on every add.
				this.stepChangedListeners.GetListener().SetStepMapper(this.stepMapper);
			}
			remove
			{
				this.stepChangedListeners.Remove(value);
			}
		}

		/// <summary>
		/// An iterator, so the proxy is only queried once enumeration starts. Each supported
		/// wrapper type is mapped back to the interface CalibrationParameterType as it is yielded.
		/// </summary>
		public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
		{
			using Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationParameterTypeVector.CalibrationParameterTypeVectorEnumerator enumerator = this.proxy.listSupportedCalibrationParameterTypes().GetEnumerator();
			while (enumerator.MoveNext())
			{
				Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationParameterTypeProxy current = enumerator.Current;
				yield return Brimeto.Brasatec.DriverCommon.MappingTable<Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration.CalibrationParameterMap, Brimeto.Brasatec.Interfaces.Calibration.CalibrationParameterType, Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationParameterTypeProxy>.Map.MapValueToKey(current);
			}
		}

		public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
		{
			// Only IgnoreWarning is handled: its type is mapped to the wrapper value, the proxy
			// creates the parameter, and CalibrationParameterIgnoreWarning wraps it. Any other
			// type throws NotSupportedException, even one that ListSupportedParameterTypes yields.
			if (type == Brimeto.Brasatec.Interfaces.Calibration.CalibrationParameterType.IgnoreWarning)
			{
				return new CalibrationParameterIgnoreWarning(this.proxy.createParameter(Brimeto.Brasatec.DriverCommon.MappingTable<Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration.CalibrationParameterMap, Brimeto.Brasatec.Interfaces.Calibration.CalibrationParameterType, Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationParameterTypeProxy>.Map.MapKeyToValue(type)));
			}
			throw new NotSupportedException("Calibration parameter type is not supported");
		}

		/// <summary>
		/// Works like ListSupportedParameterTypes, but maps requirement types through
		/// CalibrationRequirementMap.
		/// </summary>
		public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
		{
			using Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationRequirementTypeVector.CalibrationRequirementTypeVectorEnumerator enumerator = this.proxy.listSupportedCalibrationRequirementTypes().GetEnumerator();
			while (enumerator.MoveNext())
			{
				Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationRequirementTypeProxy current = enumerator.Current;
				yield return Brimeto.Brasatec.DriverCommon.MappingTable<CalibrationRequirementMap, Brimeto.Brasatec.Interfaces.Calibration.CalibrationRequirementType, Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationRequirementTypeProxy>.Map.MapValueToKey(current);
			}
		}

		public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
		{
			// The interface type is mapped to its wrapper value for the proxy query. The
			// requirement the proxy returns is turned into an interface object by the map's
			// CreateRequirement.
			return Brimeto.Brasatec.DriverCommon.MappingTable<CalibrationRequirementMap, Brimeto.Brasatec.Interfaces.Calibration.CalibrationRequirementType, Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationRequirementTypeProxy>.Map.CreateRequirement(this.proxy.getCalibrationRequirement(Brimeto.Brasatec.DriverCommon.MappingTable<CalibrationRequirementMap, Brimeto.Brasatec.Interfaces.Calibration.CalibrationRequirementType, Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationRequirementTypeProxy>.Map.MapKeyToValue(type)));
		}

		public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type, IEnumerable<ICalibrationParameter> parameters)
		{
			// The parameters are not forwarded, so this returns the same as the one-argument
			// overload for the same type.
			return this.GetCalibrationRequirement(type);
		}

		public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
		{
			// MapCalibrationParameters converts the interface parameters into the form the proxy's
			// run takes. This method returns only when the proxy's blocking run returns.
			this.proxy.runCalibrationBlocking(Brimeto.Brasatec.DriverCommon.MappingTable<Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration.CalibrationParameterMap, Brimeto.Brasatec.Interfaces.Calibration.CalibrationParameterType, Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationParameterTypeProxy>.Map.MapCalibrationParameters(parameters));
		}

		public override void EndRunCalibration(IAsyncResult asyncResult)
		{
			// Ending an asynchronous run is handed to AsyncHelper.EndMethod with the caller's
			// IAsyncResult.
			AsyncHelper.EndMethod(asyncResult);
		}
	}
}
