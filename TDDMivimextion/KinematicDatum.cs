/*
 * Read-only record of one database datum, built by GetDatumList from each native datum's name,
 * system id, EPSG id, ISO id and epoch.
 */
namespace TDDMivimextion
{
    public class KinematicDatum
    {
        public KinematicDatum(string name, int systemId, int epsgId, int isoId, double epoch)
        {
            Name = name;
            SystemId = systemId;
            EPSGId = epsgId;
            ISOId = isoId;
            Epoch = epoch;
        }

        public string Name { get; private set; }

        public int SystemId { get; private set; }

        public int EPSGId { get; private set; }

        public int ISOId { get; private set; }

        public double Epoch { get; private set; }
    }
}
