using Brimeto.Brasatec.Interfaces.TotalStation;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IBrasatecMeasurePoints : IBrasatecInterface
    {
        MeasurementState MeasurementState { get; }

        System.IAsyncResult BeginCancelMeasure(System.AsyncCallback callback);

        System.IAsyncResult BeginCancelMeasure(System.AsyncCallback callback, object state);

        System.IAsyncResult BeginMeasure(IEnumerable<IMeasurementParameter> parameters, System.AsyncCallback callback);

        System.IAsyncResult BeginMeasure(IEnumerable<IMeasurementParameter> parameters, System.AsyncCallback callback, object state);

        void CancelMeasure();

        IMeasurementParameter CreateMeasurementParameter(MeasurementParameterType measurementParameterType);

        void EndCancelMeasure(System.IAsyncResult asyncResult);

        void EndMeasure(System.IAsyncResult asyncResult);

        bool IsSupported(MeasurementParameterType measurementParameterType);

        IEnumerable<MeasurementParameterType> ListSupportedMeasurementParameterTypes();

        void Measure(IEnumerable<IMeasurementParameter> parameters);

        event System.EventHandler<Brimeto.Brasatec.Interfaces.TotalStation.Observations.MeasureDataEventArgs> Data;

        event System.EventHandler<Brimeto.Brasatec.Interfaces.TotalStation.Observations.MeasurementStateChangedEventArgs> MeasurementStateChanged;
    }
}
