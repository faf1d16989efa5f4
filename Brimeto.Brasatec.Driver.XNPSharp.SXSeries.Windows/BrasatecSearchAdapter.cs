/*
 * Adapts the instrument sensor to the search base class: it offers two search parameter kinds with
 * fixed defaults, checks targets, and runs a relative search on the instrument. Search validates
 * the parameter and the sensor's current target, reads the angles out of the parameter, then
 * brackets SearchRelative between CommandBegin and CommandEnd. Search sets SearchState to Active
 * during the call and back to Established afterwards. SyncSearchState compares that state with the
 * instrument's reported search status, so it relies on Search keeping the state current.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Search;
using Brimeto.Brasatec.Interfaces.TotalStation.Search;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;
namespace DeviceMessages
{
    internal class BrasatecSearchAdapter : BrasatecSearchBase
    {
        /// <summary>
        /// Shared sensor that supplies the instrument, connection check, command bracketing and
        /// target interface for every operation here.
        /// </summary>
        private readonly InstrumentSensor sensor;

        public BrasatecSearchAdapter(InstrumentSensor sensor)
        {
            this.sensor = sensor;
        }

        /// <summary>
        /// Lazy sequence of exactly the two types CreateParameter can build; keep both in step when
        /// adding a type.
        /// </summary>
        public override IEnumerable<SearchParameterType> ListSupportedParameterTypes()
        {
            yield return SearchParameterType.RelativeAngles;
            yield return SearchParameterType.HorizontalAngle;
        }

        public override ISearchParameter CreateParameter(SearchParameterType parameterType)
        {
            {
                // Defaults are fixed literals; any type not listed by ListSupportedParameterTypes
                // falls through to NotSupportedException.
                switch (parameterType)
                {
                    case SearchParameterType.RelativeAngles:
                    return new SearchParameterRelativeAngles(0.03491, 0.8727, 0.03491, 6.28318357);
                    case SearchParameterType.HorizontalAngle:
                    return new SearchParameterHorizontalAngle(0.03491, 6.28318357);
                }
            }

            throw new NotSupportedException("SearchParameterType is not supported.");
        }

        public override bool IsTargetSupported(ITarget target)
        {
            {
                if ((null == target))
                {
                    throw new ArgumentNullException("target");
                }
            }

            // True only for a prism-advanced target whose WorkingMode is Prism; any other target
            // type gives false, while null throws instead of returning false.
            return (((target as IPrismAdvancedTarget) 
                        != null) 
                        && (((IPrismAdvancedTarget)(target)).WorkingMode == WorkingMode.Prism));
        }

        public override void Search(ISearchParameter parameter)
        {
            {
                if ((null == parameter))
                {
                    throw new ArgumentNullException("parameter");
                }

                // If the sensor has no target interface, every target check below is skipped and
                // the search goes ahead with no target validation.
                var target = this.sensor.GetInterface<IBrasatecTargets>();
                {
                    if (null != target)
                    {
                        var currentTarget = target.GetTarget();
                        if (null != currentTarget)
                        {
                            {
                                // Targets of type DirectReflex, None, Prism or Scanner are
                                // rejected here, before the working mode is looked at.
                                if (currentTarget.TargetType == TargetType.DirectReflex || (currentTarget.TargetType == TargetType.None || currentTarget.TargetType == TargetType.Prism || currentTarget.TargetType == TargetType.Scanner))
                                {
                                    throw new TargetNotSupportedException("Search does not support direct reflex targets");
                                }
                            }
                        }

                        var prismTarget = currentTarget as IPrismAdvancedTarget;
                        {
                            if (null != prismTarget)
                            {
                                {
                                    // A prism target whose mode is still the enum's default value
                                    // fails with WorkingModeException; this runs before
                                    // IsTargetSupported so that case gets its own exception type.
                                    if ((prismTarget.WorkingMode == default(WorkingMode)))
                                    {
                                        throw new WorkingModeException();
                                    }
                                }
                            }
                        }

                        {
                            // When GetTarget returned null this call throws ArgumentNullException,
                            // since IsTargetSupported rejects null.
                            if ((!this.IsTargetSupported(currentTarget)))
                            {
                                throw new TargetNotSupportedException("Search is not allowed in manual lock mode");
                            }
                        }
                    }

                    var horizontalAngle = 0.0;
                    var verticalAngle = 0.0;
                    {
                        // A parameter of any other type leaves both angles at 0.0 and the search
                        // still runs.
                        if ((parameter.Type == SearchParameterType.RelativeAngles))
                        {
                            var realtiveAnglesParameter = (ISearchParameterRelativeAngles)parameter;
                            horizontalAngle = realtiveAnglesParameter.HorizontalAngle;
                            verticalAngle = realtiveAnglesParameter.VerticalAngle;
                        }
                        else
                        {
                            if ((parameter.Type == SearchParameterType.HorizontalAngle))
                            {
                                horizontalAngle = ((ISearchParameterHorizontalAngle)(parameter)).HorizontalAngle;
                                // A horizontal-only search still passes a small fixed vertical
                                // angle to the instrument rather than zero.
                                verticalAngle = 0.0001;
                            }
                        }
                    }

                    try
                    {
                        this.sensor.CommandBegin("Search");
                        // SearchRelative returns when the search has ended; the state is Active
                        // meanwhile, so SyncSearchState leaves the running search alone.
                        this.SearchState = SearchState.Active;
                        this.sensor.Instrument.SearchRelative(horizontalAngle, verticalAngle);
                    }
                    catch (Exception ex)
                    {
                        this.sensor.LogAndThrowException(Logger.GetMethodName("Search"), ex, "", new object[] {""});
                    }
                    finally
                    {
                        // Runs on success and on failure, so the command is always closed and
                        // SearchState never stays Active after Search returns or throws.
                        this.sensor.CommandEnd();
                        this.SearchState = SearchState.Established;
                    }
                }
            }
        }

        public override void CancelSearch()
        {
            // Sends StopSearch directly and leaves SearchState untouched; resetting it is left to
            // the finally block in Search.
            this.sensor.CheckConnected();
            this.sensor.Instrument.StopSearch();
        }

        /// <summary>
        /// Reconciles the instrument with the adapter state: if the instrument reports a running
        /// search while the state is Established, it sends the cancel command; if it reports none
        /// while the state is Active, it calls SendStopSearch.
        /// </summary>
        public void SyncSearchState(bool searchRunning)
        {
            {
                if (searchRunning)
                {
                    {
                        if (this.SearchState == SearchState.Established)
                        {
                            this.sensor.Instrument.StopSearch();
                        }
                    }
                }
                else
                {
                    {
                        if (this.SearchState == SearchState.Active)
                        {
                            this.sensor.Instrument.SendStopSearch();
                        }
                    }
                }
            }
        }
    }
}
