/*
 * Provides the shared plumbing for a single-shot measuring interface. Subclasses declare which
 * measurement types exist and, for each one, which parameter types apply. They also create
 * parameters, implement a blocking Measure that returns an observation container, and implement
 * CancelMeasure. Begin/End wrappers run those abstract calls through AsyncHelper, and EndMeasure
 * hands back the container Measure produced. State starts at Idle and changes only through the
 * protected setter, which raises MeasurementStateChanged.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
	using System;
	using Brimeto.Brasatec.Interfaces.TotalStation.Observations;
	using System.Collections.Generic;
	using System.Linq;
	using Brimeto.Brasatec.Interfaces.TotalStation;

    /// <summary>
    /// This class implements the IBrasatecMeasurement interface and is provided as a convenience to make it easier to create a new interface. 
    /// Inheriting this class reduces the amount of required code and design effort needed to create an object that 
    /// performs single measurement of points.  
    /// </summary>
    public abstract class BrasatecMeasurementBase : Brimeto.Brasatec.Interfaces.TotalStation.Observations.IBrasatecMeasurement
    {
        protected BrasatecMeasurementBase()
        {
        }

        public abstract IEnumerable<MeasurementType> ListSupportedMeasurementTypes();

        public abstract IEnumerable<MeasurementParameterType> ListSupportedMeasurementParameterTypes(MeasurementType measurementType);

        public abstract IMeasurementParameter CreateMeasurementParameter(MeasurementParameterType measurementParameterType);

        /// <summary>
        /// Returns its observations directly. BeginMeasure wraps this method, so the same container
        /// is what EndMeasure yields.
        /// </summary>
        public abstract IObservationContainer Measure(MeasurementSettings measurementSettings);

        public abstract void CancelMeasure();

        public virtual event System.EventHandler<Brimeto.Brasatec.Interfaces.TotalStation.Observations.MeasurementStateChangedEventArgs> MeasurementStateChanged;

        private void OnMeasurementStateChanged(object sender, MeasurementStateChangedEventArgs e)
        {
            // The local copy keeps a concurrent unsubscribe from nulling the delegate between the
            // check and the call.
            EventHandler<Brimeto.Brasatec.Interfaces.TotalStation.Observations.MeasurementStateChangedEventArgs> MeasurementStateChanged = this.MeasurementStateChanged;
            if (MeasurementStateChanged == null) 
                return;

            MeasurementStateChanged(sender, e);
        }

        public virtual System.IAsyncResult BeginMeasure(MeasurementSettings measurementSettings, System.AsyncCallback callback, object state)
        {
            // Passes the settings and the abstract Measure to AsyncHelper. The returned
            // IAsyncResult must be handed to EndMeasure to obtain the result.
            return AsyncHelper.BeginMethod(Measure, measurementSettings, callback, state);
        }

        public virtual System.IAsyncResult BeginMeasure(MeasurementSettings measurementSettings, System.AsyncCallback callback)
        {
            return BeginMeasure(measurementSettings, callback, null);
        }

        public virtual IObservationContainer EndMeasure(System.IAsyncResult asyncResult)
        {
            // The type argument matches Measure's return type, so the container produced by the
            // asynchronous run comes back typed.
            return AsyncHelper.EndMethod<IObservationContainer>(asyncResult);
        }

        public virtual System.IAsyncResult BeginCancelMeasure(System.AsyncCallback callback, object state)
        {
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

        public virtual bool IsSupported(MeasurementType measurementType)
        {
            // An empty list from the subclass makes every measurement type unsupported.
            return ListSupportedMeasurementTypes().Contains(measurementType);
        }

        public virtual bool IsSupported(MeasurementType measurementType, MeasurementParameterType measurementParameterType)
        {
            // The answer depends only on the list returned for the given measurement type. A
            // parameter type supported under one measurement type can therefore be reported
            // unsupported under another.
            return ListSupportedMeasurementParameterTypes(measurementType).Contains(measurementParameterType);
        }

        /// <summary>
        /// Unlike in BrasatecMeasurePointsBase, this property is virtual, so a derived class may report
        /// a different interface type.
        /// </summary>
        public virtual Brimeto.Brasatec.InterfaceType InterfaceType
        {
            get { return InterfaceTypeTotalStation.Measurement; }
        }

        /// <summary>
        /// Starts at Idle, so MeasurementState reads Idle before any subclass has set it.
        /// </summary>
        private MeasurementState _MeasurementState = MeasurementState.Idle;
        public MeasurementState MeasurementState {
            get { return _MeasurementState; }
            protected set
            {
                // The field is updated before the event fires, so handlers read the new state.
                // Each assignment raises one notification, even when the value is unchanged.
                _MeasurementState = value;
                OnMeasurementStateChanged(this, new MeasurementStateChangedEventArgs(value));
            }
        }
    }
}
