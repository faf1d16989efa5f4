/*
 * Exposes the search-and-measure capability using the measurement behaviour inherited unchanged
 * from TotalStationMeasurement, differing only in reporting SearchAndMeasure as its interface
 * type.
 */
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;

namespace TotalStationCalibration
{
    internal class SearchAndMeasureInterface : TotalStationMeasurement, IBrasatecSearchAndMeasure
    {
        public SearchAndMeasureInterface(CachingSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
            : base(proxySensor, interfaceProxy)
        {
        }

        public override InterfaceType InterfaceType
        {
            get { return InterfaceTypeTotalStation.SearchAndMeasure; }
        }
    }
}
