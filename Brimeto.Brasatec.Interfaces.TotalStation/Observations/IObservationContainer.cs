using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IObservationContainer
    {
        int Count { get; }

        T GetObservation<T>() where T : Brasatec.Interfaces.TotalStation.Observations.IObservation;

        bool HasObservation<T>() where T : Brasatec.Interfaces.TotalStation.Observations.IObservation;
    }
}
