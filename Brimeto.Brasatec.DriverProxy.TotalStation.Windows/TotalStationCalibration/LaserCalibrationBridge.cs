/*
 * Adapts a laser calibration proxy to the public LaserCalibration type, translating between proxy
 * and public values through mapper objects in both directions. The calibration steps are fetched
 * from the proxy once and cached for later reads. Step-changed events are relayed by a listener
 * container that registers through the proxy's add and remove listener methods. Type lists are
 * produced by iterators, so the proxy is queried only when the result is enumerated.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;

namespace TotalStationCalibration
{
    class LaserCalibrationBridge : Brimeto.Brasatec.Interfaces.TotalStation.Calibration.LaserCalibration
    {
        private readonly ILaserCalibrationProxy proxy = null;
        /// <summary>
        /// Shared by the Steps property and by each step-changed listener, so proxy steps are
        /// converted the same way in both places.
        /// </summary>
        private readonly CalibrationStepMapper stepMap = null;

        private List<ICalibrationStep> steps = null;
        /// <summary>
        /// Keeps the proxy collection that the cached steps were mapped from.
        /// </summary>
        private ICalibrationStepVector vector = null;
        private readonly ListenerBridgeContainer<CalibrationStepChangedEventArgs,
            CalibrationStepChangedListener> calibrationStepChangedContainer;

        public LaserCalibrationBridge(ProxySensor proxySensor, ILaserCalibrationProxy proxy)
        {
            this.proxy = proxy;
            stepMap = new CalibrationStepMapper(proxySensor);
            calibrationStepChangedContainer = new ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener>(proxySensor, proxy.addCalibrationStepChangedListener, proxy.removeCalibrationStepChangedListener);
        }

        public sealed override IEnumerable<ICalibrationStep> Steps
        {
            get
            {
                // The list is built only on the first read; later reads return the same list even
                // if the proxy's steps have changed since.
                if (steps == null)
                {
                    vector = proxy.getSteps();

                    steps = new List<ICalibrationStep>();

                    foreach (var proxyCalibrationStep in vector)
                    {
                        steps.Add(stepMap.MapStep(proxyCalibrationStep));
                    }
                }

                return steps;
            }
        }

        public override event EventHandler<CalibrationStepChangedEventArgs> CalibrationStepChanged
        {
            add
            {
                calibrationStepChangedContainer.Add(value);
                // The step mapper is handed to the container's current listener after every add,
                // not only the first one.
                calibrationStepChangedContainer.GetListener().SetStepMapper(stepMap);
            }
            remove
            {
                calibrationStepChangedContainer.Remove(value);
            }
        }

        /// <summary>
        /// As an iterator, this calls the proxy only when enumeration starts, and it calls it again
        /// each time the result is enumerated.
        /// </summary>
        public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
        {
            CalibrationParameterTypeVector vector = proxy.listSupportedCalibrationParameterTypes();

            foreach (var item in vector)
            {
                yield return CalibrationParameterMap.Map.MapValueToKey(item);
            }
        }

        public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
        {
            // IgnoreWarning is the only accepted type; any other type throws NotSupportedException
            // before the proxy is called.
            if (type == CalibrationParameterType.IgnoreWarning)
            {
                CalibrationParameterTypeProxy proxyType = CalibrationParameterMap.Map.MapKeyToValue(type);
                return new CalibrationParameterIgnoreWarning(proxy.createParameter(proxyType));
            }

            throw new NotSupportedException("Calibration parameter type is not supported");
        }

        public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
        {
            CalibrationRequirementTypeVector vector = proxy.listSupportedCalibrationRequirementTypes();

            foreach (var item in vector)
            {
                yield return CalibrationRequirementMapper.Map.MapValueToKey(item);
            }
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
        {
            return CalibrationRequirementMapper.Map.ToCalibrationRequirement(proxy.getCalibrationRequirement(CalibrationRequirementMapper.Map.MapKeyToValue(type)));
        }

        /// <summary>
        /// The parameters argument is not used; the result is the same as the single-argument
        /// overload for the same type.
        /// </summary>
        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type, IEnumerable<ICalibrationParameter> parameters)
        {
            return GetCalibrationRequirement(type);
        }

        public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
        {
            // The public parameters are converted to proxy form first, and this method returns
            // only when the proxy call returns.
            proxy.runCalibrationBlocking(CalibrationParameterMap.Map.MapCalibrationParameters(parameters));
        }

        public override void EndRunCalibration(IAsyncResult asyncResult)
        {
            Brimeto.Brasatec.DriverCommon.AsyncHelper.EndMethod(asyncResult);
        }
    }
}
