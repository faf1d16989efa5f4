using Brimeto.Brasatec.Interfaces.Utilities.Point;
using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IMeasurementParameterPointList : IMeasurementParameter
    {
        ICollection<Spherical3DPoint> PointList { get; set; }
    }
}
