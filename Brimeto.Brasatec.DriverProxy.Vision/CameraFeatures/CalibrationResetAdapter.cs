/*
 * Adapts a native calibration proxy that supports only reset to the managed calibration interface.
 * Proxy values and vectors are translated through the parameter and requirement maps in both
 * directions, and native steps are converted by a step mapper. The step list is built on first
 * access and cached. Step-change subscribers go into a listener bridge container, which is given
 * the same step mapper.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.Vision.Calibration;

namespace CameraFeatures
{
    /// <summary>
    /// =====================================================================
    /// CameraCalibration class definition
    /// 
    /// This class is a CameraCalibration supporting reset only.
    /// =====================================================================
    /// </summary>
    class CalibrationResetAdapter : CameraCalibrationReset
    {
        private readonly ICameraCalibrationResetProxy proxy;
        private readonly StepMapper stepMapper;
        private List<ICalibrationStep> steps; 
        private ICalibrationStepVector stepVector;
        private readonly ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener>
            stepChangedListeners;

        public sealed override IEnumerable<ICalibrationStep> Steps
        {
            get
            {
                // Built once, so later calls return the same list and do not reflect step changes
                // made on the native side.
                if (steps != null)
                {
                    return steps;
                }

                steps = new List<ICalibrationStep>();
                // The native step vector is kept in a field alongside the mapped list.
                stepVector = proxy.getSteps();

                foreach (ICalibrationStepProxy step in stepVector)
                {
                    steps.Add(stepMapper.MapStep(step));
                }
                return steps;
            }
        }

        public override event EventHandler<CalibrationStepChangedEventArgs> CalibrationStepChanged
        {
            add
            {
                stepChangedListeners.Add(value);
                // The mapper is set again on every add, so the shared listener can translate
                // native steps to the same mapped step objects.
                stepChangedListeners.GetListener().SetStepMapper(stepMapper);
            }
            remove { stepChangedListeners.Remove(value); }
        }

        public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
        {
            // Being an iterator, this queries the proxy only when enumeration starts, not when the
            // method is called.
            CalibrationParameterTypeVector types = proxy.listSupportedCalibrationParameterTypes();
            foreach (var type in types)
            {
                yield return CalibrationParameterMap.Map.MapValueToKey(type);
            }
        }

        public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
        {
            // IgnoreWarning is the only type accepted; every other type throws
            // NotSupportedException without reaching the proxy.
            if (type == CalibrationParameterType.IgnoreWarning)
            {
                CalibrationParameterTypeProxy paramType = CalibrationParameterMap.Map.MapKeyToValue(type);
                ICalibrationParameterProxy parameterImpl = proxy.createParameter(paramType);
                return new CalibrationParameterIgnoreWarning(parameterImpl);
            }
            throw new NotSupportedException("Calibration parameter type is not supported");
        }

        public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
        {
            CalibrationRequirementTypeVector types = proxy.listSupportedCalibrationRequirementTypes();
            foreach (var type in types)
            {
                // Each native requirement type is mapped back to its managed key as it is
                // enumerated.
                yield return CalibrationRequirementMap.Map.MapValueToKey(type);
            }
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
        {
            return CalibrationRequirementMap.Map.CreateRequirement(proxy.getCalibrationRequirement(CalibrationRequirementMap.Map.MapKeyToValue(type)));
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type,
            IEnumerable<ICalibrationParameter> parameters)
        {
            // The parameters are ignored, so this gives the same result as the overload without
            // them.
            return GetCalibrationRequirement(type);
        }

        public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
        {
            // Managed parameters are packed into a native vector before the call, which blocks
            // until the proxy returns.
            ICalibrationParameterVector param = CalibrationParameterMap.Map.MapCalibrationParameters(parameters);
            proxy.runCalibrationBlocking(param);
        }

        public override void EndRunCalibration(IAsyncResult asyncResult)
        {
            // Completion and any error handling are delegated entirely to AsyncHelper for the
            // given async result.
            AsyncHelper.EndMethod(asyncResult);
        }
    }
}
