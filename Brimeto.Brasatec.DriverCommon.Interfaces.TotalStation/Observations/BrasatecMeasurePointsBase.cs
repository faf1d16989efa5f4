/*
 * Provides the shared plumbing for a multi-point measuring interface. Subclasses supply the
 * supported parameter types, parameter creation, a blocking Measure over a set of parameters, and
 * CancelMeasure. The base adds Begin/End wrappers that route those same abstract calls through
 * AsyncHelper. Measurement state is held in one private field that starts at Idle. Subclasses
 * change it only through the protected setter, which raises MeasurementStateChanged with this
 * instance as sender. IsSupported answers from whatever list the subclass returns.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
    using System;
    using Brimeto.Brasatec.Interfaces.TotalStation.Observations;
    using System.Collections.Generic;
    using System.Linq;
    using Brimeto.Brasatec.Interfaces.TotalStation;

    /// <summary>
    /// This class implements the IBrasatecMeasurePoints interface and is provided as a convenience to make it easier to create a new interface. 
    /// Inheriting this class reduces the amount of required code and design effort needed to create an object that 
    /// performs multiple measurement of points.  
    /// </summary>
    public abstract class BrasatecMeasurePointsBase : Brimeto.Brasatec.Interfaces.TotalStation.Observations.IBrasatecMeasurePoints
    {
        /// <summary>
        /// Only derived drivers can construct it, and the field initializer has already set the
        /// state to Idle.
        /// </summary>
        protected BrasatecMeasurePointsBase()
        {
        }

        public abstract IEnumerable<MeasurementParameterType> ListSupportedMeasurementParameterTypes();

        public abstract IMeasurementParameter CreateMeasurementParameter(MeasurementParameterType measurementParameterType);

        /// <summary>
        /// This is the blocking measurement. BeginMeasure runs this same method, so one override
        /// serves both the synchronous and asynchronous entry points.
        /// </summary>
        public abstract void Measure(IEnumerable<IMeasurementParameter> parameters);

        public abstract void CancelMeasure();

        public virtual event System.EventHandler<Brimeto.Brasatec.Interfaces.TotalStation.Observations.MeasureDataEventArgs> Data;

        private void OnData(object sender, ObservationContainer observationsContainer)
        {
            if (MeasurementState != MeasurementState.Measure)
            {
                return;
            }

            EventHandler<Brimeto.Brasatec.Interfaces.TotalStation.Observations.MeasureDataEventArgs> Data = this.Data;
            if (Data == null)
                return;

            Data(sender, new MeasureDataEventArgs(observationsContainer));
        }

        public virtual event System.EventHandler<Brimeto.Brasatec.Interfaces.TotalStation.Observations.MeasurementStateChangedEventArgs> MeasurementStateChanged;

        private void OnMeasurementStateChanged(object sender, MeasurementStateChangedEventArgs e)
        {
            // The delegate is copied to a local before the null check. A handler removed on
            // another thread between the check and the call therefore cannot cause a
            // NullReferenceException. With no subscribers, the change is simply not reported.
            EventHandler<Brimeto.Brasatec.Interfaces.TotalStation.Observations.MeasurementStateChangedEventArgs> MeasurementStateChanged = this.MeasurementStateChanged;
            if (MeasurementStateChanged == null) 
                return;

            MeasurementStateChanged(sender, e);
        }

        public virtual System.IAsyncResult BeginMeasure(IEnumerable<IMeasurementParameter> parameters, System.AsyncCallback callback, object state)
        {
            // Passes the abstract Measure as a delegate along with the parameters, callback and
            // caller state. The returned IAsyncResult is the object EndMeasure expects back.
            return AsyncHelper.BeginMethod(Measure, parameters, callback, state);
        }

        public virtual System.IAsyncResult BeginMeasure(IEnumerable<IMeasurementParameter> parameters, System.AsyncCallback callback)
        {
            return BeginMeasure(parameters, callback, null);
        }

        public virtual void EndMeasure(System.IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        public virtual System.IAsyncResult BeginCancelMeasure(System.AsyncCallback callback, object state)
        {
            // Works like BeginMeasure but wraps the parameterless CancelMeasure. Its IAsyncResult
            // goes to EndCancelMeasure.
            return AsyncHelper.BeginMethod(CancelMeasure, callback, state);
        }

        public virtual System.IAsyncResult BeginCancelMeasure(System.AsyncCallback callback)
        {
            return BeginCancelMeasure(callback, null);
        }

        public virtual void EndCancelMeasure(System.IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        public virtual bool IsSupported(MeasurementParameterType measurementParameterType)
        {
            // Calls the subclass list afresh on every query, with a linear Contains. For example,
            // if the list yields two types, asking about any third type returns false. An empty
            // list makes every type unsupported.
            return ListSupportedMeasurementParameterTypes().Contains(measurementParameterType);
        }

        public Brimeto.Brasatec.InterfaceType InterfaceType
        {
            // Not virtual here, so every derived class reports MeasurePoints.
            get { return InterfaceTypeTotalStation.MeasurePoints; }
        }

        private MeasurementState _MeasurementState = MeasurementState.Idle;

        /// <summary>
        /// Gets interface measurement state.
        /// </summary>
        public MeasurementState MeasurementState {
            get { return _MeasurementState; }
            protected set
            {
                _MeasurementState = value;
                OnMeasurementStateChanged(this, new MeasurementStateChangedEventArgs(value));
            }
        }
    }
}
