/*
 * Mock target search that supports only prism advanced targets outside standard working mode and
 * offers horizontal-angle and relative-angle searches. Search resets the simulator's search and
 * checks sensor errors. For the two handled parameter types it marks the search Active, checks the
 * parameter class and the configured target, and waits. It then runs the simulator search and
 * turns its result text into exceptions, leaving SearchState Complete on exit. CancelSearch checks
 * sensor errors and asks the simulator to stop its search.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Driver.MockBase;
using Brimeto.Brasatec.Driver.MockTotalStation;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Search;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation.Search;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

namespace CalibrationHosting
{
    internal class TargetSearch : BrasatecSearchBase
    {
        /// <summary>
        /// Shared sensor that supplies the simulator, the error checks and the target interface
        /// used by the search.
        /// </summary>
        private readonly MockSensor _Sensor;

        public TargetSearch(MockSensor sensor)
        {
            _Sensor = sensor;
        }

        /// <inheritdoc />
        public override bool IsTargetSupported(ITarget target)
        {
            // A null target is an argument error rather than a false result.
            if (target == null)
            {
                throw new ArgumentNullException("target");
            }

            // Any target that does not implement IPrismAdvancedTarget yields false; one that does
            // is supported unless its working mode is Standard.
            var advancedTarget = target as IPrismAdvancedTarget;

            return advancedTarget != null && advancedTarget.WorkingMode != WorkingMode.Standard;
        }

        /// <inheritdoc />
        public override IEnumerable<SearchParameterType> ListSupportedParameterTypes()
        {
            // These two types are the only ones CreateParameter can build and Search can run.
            yield return SearchParameterType.HorizontalAngle;
            yield return SearchParameterType.RelativeAngles;
        }

        /// <inheritdoc />
        public override ISearchParameter CreateParameter(SearchParameterType parameterType)
        {
            if (!IsSupported(parameterType))
            {
                throw new ArgumentException("Parameter Type is not supported.", "parameterType");
            }

            switch (parameterType)
            {
                case SearchParameterType.RelativeAngles:
                    // Defaults cover a full turn, from 0 to 2π, for each pair of values.
                    return new SearchParameterRelativeAngles(0, Math.PI * 2, 0, Math.PI * 2);
                case SearchParameterType.HorizontalAngle:
                    return new SearchParameterHorizontalAngle(0, Math.PI * 2);
                default:
                    throw new ArgumentException("Unsupported parameter type. Use ListSupportedParameterTypes to see which are supported.");
            }
        }

        /// <inheritdoc />
        public override void Search(ISearchParameter parameter)
        {
            if (parameter == null)
            {
                throw new ArgumentNullException("parameter");
            }

            var simulator = _Sensor.Simulator;

            // The reset comes before the sensor error check, so the simulator's search is reset
            // even when that check throws.
            simulator.ResetSearch();

            _Sensor.ThrowSensorErrors();
            
            // Only the two listed types are handled; any other type leaves the switch without
            // searching or touching SearchState.
            switch (parameter.Type)
            {
                case SearchParameterType.HorizontalAngle:
                    {
                        try
                        {
                            // Set inside the try so the finally returns the state to Complete on
                            // every exit, including each check below that throws.
                            SearchState = SearchState.Active;

                            // Type and class must agree: a parameter that reports HorizontalAngle
                            // but is of another class is rejected here.
                            if (!(parameter is SearchParameterHorizontalAngle))
                            {
                                throw new ArgumentException("Unsupported search parameter found.", "parameter");
                            }

                            var searchParameterAngle = (SearchParameterHorizontalAngle)parameter;

                            ITarget target;

                            //Verify input parameters:
                            //**********************************************
                            var targets = (SensorTargetProvider)_Sensor.GetInterface<IBrasatecTargets>(InterfaceTypeTotalStation.Target);
                            // The target interface is cast to SensorTargetProvider, which supplies
                            // both the configured target and the ApplyAdvancedTarget call made
                            // after the search.
                            target = targets.GetTarget();

                            // A missing target is reported before its kind is examined.
                            if (target == null)
                            {
                                throw new NoTargetConfiguredException();
                            }

                            if (target is IDirectReflexTarget)
                            {
                                throw new TargetNotSupportedException();
                            }

                            // Checked after the direct reflex test, so a direct reflex target reports
                            // TargetNotSupportedException rather than a working mode error.
                            if (!(target is IPrismAdvancedTarget) || (target as IPrismAdvancedTarget).WorkingMode == WorkingMode.Standard)
                            {
                                throw new WorkingModeException();
                            }
                            //**********************************************

                            MockSimulatorBase.WaitTimeOut(1500);

                            // The simulator answers with text; only two exact strings mean
                            // failure, and any other string counts as success.
                            string result = _Sensor.Simulator.SearchHorizontal(searchParameterAngle);

                            // Applied before the result is checked, so a default prism advanced
                            // target is applied even when the search was canceled or found
                            // nothing.
                            if (target is DefaultPrismAdvancedTarget)
                            {
                                targets.ApplyAdvancedTarget(target);
                            }

                            if (result == "Search canceled")
                            {
                                throw new Brimeto.Brasatec.OperationCanceledException(result);
                            }

                            if (result == "Target not found")
                            {
                                throw new NoTargetException(result);
                            }

                            // This short extra wait follows only a successful search.
                            MockSimulatorBase.WaitTimeOut(100);
                        }
                        finally
                        {
                            SearchState = SearchState.Complete;
                        }
                        break;
                    }
                case SearchParameterType.RelativeAngles:
                    {
                        try
                        {
                            SearchState = SearchState.Active;

                            if (!(parameter is SearchParameterRelativeAngles))
                            {
                                throw new ArgumentException("Unsupported search parameter found.", "parameter");
                            }

                            var searchParameterAngle = (SearchParameterRelativeAngles)parameter;

                            ITarget target;

                            //Verify input parameters:
                            //**********************************************
                            var targets = (SensorTargetProvider)_Sensor.GetInterface<IBrasatecTargets>(InterfaceTypeTotalStation.Target);
                            target = targets.GetTarget();

                            // Same checks in the same order as the horizontal branch, so a given
                            // target reports the same error in both kinds of search.
                            if (target == null)
                            {
                                throw new NoTargetConfiguredException();
                            }

                            if (target is IDirectReflexTarget)
                            {
                                throw new TargetNotSupportedException();
                            }

                            if (!(target is IPrismAdvancedTarget) || (target as IPrismAdvancedTarget).WorkingMode == WorkingMode.Standard)
                            {
                                throw new WorkingModeException();
                            }
                            //**********************************************
                            
                            MockSimulatorBase.WaitTimeOut(1500);

                            // Uses the simulator's general Search with both angle ranges instead
                            // of SearchHorizontal.
                            string result = _Sensor.Simulator.Search(searchParameterAngle);

                            // As in the horizontal branch, the target is applied before the result
                            // strings are checked.
                            if (target is DefaultPrismAdvancedTarget)
                            {
                                targets.ApplyAdvancedTarget(target);
                            }

                            if (result == "Search canceled")
                            {
                                throw new Brimeto.Brasatec.OperationCanceledException(result);
                            }

                            if (result == "Target not found")
                            {
                                throw new NoTargetException(result);
                            }

                            MockSimulatorBase.WaitTimeOut(100);
                        }
                        finally
                        {
                            SearchState = SearchState.Complete;
                        }
                        break;
                    }
            }
        }

        public override void CancelSearch()
        {
            // Sensor errors are checked before the stop request, so a failing check leaves any
            // running simulator search untouched.
            _Sensor.ThrowSensorErrors(true);
            
            _Sensor.Simulator.StopSearch();
        }
    }
}
