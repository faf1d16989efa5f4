/*
 * Translates the public antenna measurement methods into the wrapper's MeasurementMethodProxy
 * values for calls into the GNSS wrapper. The pairs are registered in Fill through the Add method
 * of the MappingTable base, which ProxyGnssAntenna shows being read in both directions through its
 * Map member.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Antenna;

namespace App.Gnss
{
    internal class MeasurementMethodMap : Brimeto.Brasatec.DriverCommon.MappingTable<MeasurementMethodMap, MeasurementMethod, Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.MeasurementMethodProxy>
    {
        /// <summary>
        /// Registers eleven pairs in which every public value and every wrapper value appears once,
        /// so a lookup from either side has a single answer.
        /// </summary>
        protected override void Fill()
        {
            // Pairing follows this list, not member names: AntennaReferencePoint goes to the
            // phase-center member and the next ten values go to Method1 through Method10 in order,
            // so reordering or inserting a line changes which wrapper value each public value
            // becomes.
            Add(Brimeto.Brasatec.Interfaces.Gnss.Antenna.MeasurementMethod.AntennaReferencePoint, Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.MeasurementMethodProxy.MeasurementMethod_AntennaPhaseCenter);
            Add(Brimeto.Brasatec.Interfaces.Gnss.Antenna.MeasurementMethod.AntennaManufacturerCenter1, Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.MeasurementMethodProxy.Method1);
            Add(Brimeto.Brasatec.Interfaces.Gnss.Antenna.MeasurementMethod.AntennaManufacturerCenter2, Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.MeasurementMethodProxy.Method2);
            Add(Brimeto.Brasatec.Interfaces.Gnss.Antenna.MeasurementMethod.AntennaManufacturerCenter3, Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.MeasurementMethodProxy.Method3);
            Add(Brimeto.Brasatec.Interfaces.Gnss.Antenna.MeasurementMethod.AntennaManufacturerCenter4, Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.MeasurementMethodProxy.Method4);
            Add(Brimeto.Brasatec.Interfaces.Gnss.Antenna.MeasurementMethod.BaseReferencePoint, Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.MeasurementMethodProxy.Method5);
            Add(Brimeto.Brasatec.Interfaces.Gnss.Antenna.MeasurementMethod.BaseReferencePointVertical, Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.MeasurementMethodProxy.Method6);
            Add(Brimeto.Brasatec.Interfaces.Gnss.Antenna.MeasurementMethod.BaseReferencePointHorizontal, Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.MeasurementMethodProxy.Method7);
            Add(Brimeto.Brasatec.Interfaces.Gnss.Antenna.MeasurementMethod.SlantHeight, Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.MeasurementMethodProxy.Method8);
            Add(Brimeto.Brasatec.Interfaces.Gnss.Antenna.MeasurementMethod.SlantVerticalOffset, Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.MeasurementMethodProxy.Method9);
            Add(Brimeto.Brasatec.Interfaces.Gnss.Antenna.MeasurementMethod.SlantReferencePoint, Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.MeasurementMethodProxy.Method10);
        }
    }
}
