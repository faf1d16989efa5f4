using Brimeto.Brasatec.Interfaces.TotalStation;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IBrasatecMeasurement : IBrasatecInterface
    {
        MeasurementState MeasurementState { get; }

        System.IAsyncResult BeginCancelMeasure(System.AsyncCallback callback);

        System.IAsyncResult BeginCancelMeasure(System.AsyncCallback callback, object state);

        System.IAsyncResult BeginMeasure(MeasurementSettings measurementSettings, System.AsyncCallback callback);

        System.IAsyncResult BeginMeasure(MeasurementSettings measurementSettings, System.AsyncCallback callback, object state);

        void CancelMeasure();

        IMeasurementParameter CreateMeasurementParameter(MeasurementParameterType measurementParameterType);

        void EndCancelMeasure(System.IAsyncResult asyncResult);

        IObservationContainer EndMeasure(System.IAsyncResult asyncResult);

        bool IsSupported(MeasurementType measurementType);

        bool IsSupported(MeasurementType measurementType, MeasurementParameterType measurementParameterType);

        IEnumerable<MeasurementParameterType> ListSupportedMeasurementParameterTypes(MeasurementType measurementType);

        IEnumerable<MeasurementType> ListSupportedMeasurementTypes();

        IObservationContainer Measure(MeasurementSettings measurementSettings);

        event System.EventHandler<Brimeto.Brasatec.Interfaces.TotalStation.Observations.MeasurementStateChangedEventArgs> MeasurementStateChanged;
    }
}
