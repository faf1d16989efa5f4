/*
 * Adapts a laser focus calibration proxy to the LaserFocusCalibration base class by forwarding
 * each call to the proxy. Public enum values are translated to and from proxy values through
 * CalibrationParameterMap and CalibrationRequirementMapper. Proxy steps are converted by a
 * CalibrationStepMapper built from the same ProxySensor that feeds the event listener bridge.
 * Steps are fetched once, on the first read of Steps, and cached. Event subscriptions go through a
 * container built on the proxy's add and remove listener methods.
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
    class CalibrationAdapter:LaserFocusCalibration
    {
        readonly ILaserFocusCalibrationProxy m_map;

        private readonly CalibrationStepMapper m_stepMapper;

        /// <summary>
        /// Null until Steps is first read; from then on it holds the mapped steps.
        /// </summary>
        private List<ICalibrationStep> m_steps;
        /// <summary>
        /// Raw proxy vector from the same getSteps call that filled m_steps.
        /// </summary>
        private ICalibrationStepVector m_proxySteps;
        private readonly ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener> m_calibrationStepChanged;

        public CalibrationAdapter(ProxySensor proxySensor, ILaserFocusCalibrationProxy proxy)
        {
            m_map = proxy;
            m_stepMapper = new CalibrationStepMapper(proxySensor);
            m_calibrationStepChanged = new ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener>(proxySensor, proxy.addCalibrationStepChangedListener, proxy.removeCalibrationStepChangedListener);
        }

        public sealed override IEnumerable<ICalibrationStep> Steps
        {
            get
            {
                // Only the first read calls getSteps. Later reads return the same list, so steps
                // the proxy reports afterwards are not picked up.
                if (m_steps == null)
                {
                    m_steps = new List<ICalibrationStep>();
                    m_proxySteps = m_map.getSteps();
                    foreach (var step in m_proxySteps)
                    {
                        m_steps.Add(m_stepMapper.MapStep(step));
                    }
                }

                return m_steps;
            }
        }

        public override event EventHandler<CalibrationStepChangedEventArgs> CalibrationStepChanged
        {
            add
            {
                m_calibrationStepChanged.Add(value);
                // After every add, the container's current listener is given the same step mapper
                // that Steps uses.
                m_calibrationStepChanged.GetListener().SetStepMapper(m_stepMapper);
            }
            remove
            {
                m_calibrationStepChanged.Remove(value);
            }
        }

        public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
        {
            // Runs lazily: the proxy is queried only when enumeration starts, and again on each
            // new enumeration.
            foreach (var type in m_map.listSupportedCalibrationParameterTypes())
            {
                yield return
                    CalibrationParameterMap.Map.MapValueToKey(type);
            }
        }

		public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
        {
			// IgnoreWarning is the only accepted type. Any other value throws, even one that
			// ListSupportedParameterTypes returned.
			if (type == CalibrationParameterType.IgnoreWarning)
				return new CalibrationParameterIgnoreWarning(m_map.createParameter(CalibrationParameterMap.Map.MapKeyToValue(type)));
			
            throw new NotSupportedException("Calibration parameter type is not supported");
        }

        public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
        {
            foreach (var type in m_map.listSupportedCalibrationRequirementTypes())
            {
                yield return CalibrationRequirementMapper
                    .Map
                    .MapValueToKey(type);
            }
        }

        public override ICalibrationRequirement GetCalibrationRequirement(
            CalibrationRequirementType type)
        {
            return CalibrationRequirementMapper
                .Map
                .ToCalibrationRequirement(m_map.getCalibrationRequirement(CalibrationRequirementMapper
                .Map
                .MapKeyToValue(type)));
        }

        public override ICalibrationRequirement GetCalibrationRequirement(
            CalibrationRequirementType type,
            IEnumerable<ICalibrationParameter> parameters)
        {
            // The parameters are not used, so this gives the same result as the one-argument
            // overload.
            return GetCalibrationRequirement(type);
        }

        public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
        {
            // Parameters are converted to proxy form in one batch before the blocking call.
            m_map.runCalibrationBlocking(CalibrationParameterMap
                .Map
                .MapCalibrationParameters(parameters));
        }

        public override void EndRunCalibration(IAsyncResult asyncResult)
        {
            // Completion and the result are handled by AsyncHelper.EndMethod, given the
            // IAsyncResult as passed in.
            AsyncHelper.EndMethod(asyncResult);
        }
    }
}
