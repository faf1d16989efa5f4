/*
 * Wraps a calibration step that yields results. Each query fetches the result vector from the
 * proxy again, converts the entries it recognises into public result objects, and searches them by
 * result type. Only IMU centering alignment error entries are converted; every other entry is
 * dropped, so the query methods treat those types as absent.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon.Interfaces.Corrections;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration
{
    /// <summary>
    /// Implementation of a result calibration step
    /// </summary>
    public class CalibrationStepResult : CalibrationStep, ICalibrationStepResult
    {
        /// <summary>
        /// Result-specific view of the step proxy, obtained once in the constructor and used for
        /// every later fetch.
        /// </summary>
        private readonly ICalibrationStepResultProxy _proxyStep;

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="proxySensor">Parent sensor</param>
        /// <param name="proxyObject">CalibrationStepResult Proxy Object</param>
        public CalibrationStepResult(ProxySensor proxySensor, ICalibrationStepProxy proxyObject)
            : base(proxySensor, proxyObject)
        {
            //Initializing proxy
            _proxyStep = ICalibrationStepProxy.getCalibrationStepResult(proxyObject);
        }

        /// <summary>
        /// Not cached: each access calls getCalibrationResults again and returns a new lazy
        /// sequence, so every query method reads the proxy afresh.
        /// </summary>
        private IEnumerable<ICalibrationResult> CalibrationResults
        {
            get { return MapResults(_proxyStep.getCalibrationResults()); }
        }

        /// <summary>
        /// Calibration result mapping
        /// </summary>
        protected virtual IEnumerable<ICalibrationResult> MapResults(ICalibrationResultVector calibrationResults)
        {
            foreach (ICalibrationResultProxy proxy in calibrationResults)
            {
                // Entries of any other result type are skipped without error.
                if (proxy.getCalibrationResultType() == CalibrationResultTypeProxy.CRT_ImuCenteringAlignmentError)
                {
                    IImuCenteringAlignmentErrorProxy result = IImuCenteringAlignmentErrorProxy.getImuCenteringAlignmentError(proxy);
                    // Yaw, pitch and roll are read from the proxy and passed in that order.
                    yield return new ImuCenteringAlignmentError(result.getYaw(), result.getPitch(), result.getRoll());
                }
            }
        }

        /// <inheritdoc />
        public bool HasCalibrationResult(CalibrationResultType type)
        {
            // Result types are compared by reference, so only the same type instance that a result
            // reports will match; a different instance, even one that looks equal, does not.
            return CalibrationResults.Any(r => ReferenceEquals(r.CalibrationResultType, type));
        }

        /// <inheritdoc />
        public TCalibrationResult GetCalibrationResult<TCalibrationResult>(CalibrationResultType<TCalibrationResult> type) where TCalibrationResult : class, ICalibrationResult
        {
            // Returns null when nothing matches, because casting null to a class type gives null.
            // A match that is not a TCalibrationResult throws InvalidCastException.
            return (TCalibrationResult)CalibrationResults.FirstOrDefault(r => ReferenceEquals(r.CalibrationResultType, type));
        }

        /// <inheritdoc />
        public ICalibrationResult GetCalibrationResult(CalibrationResultType type)
        {
            return CalibrationResults.FirstOrDefault(r => ReferenceEquals(r.CalibrationResultType, type));
        }
    }
}
