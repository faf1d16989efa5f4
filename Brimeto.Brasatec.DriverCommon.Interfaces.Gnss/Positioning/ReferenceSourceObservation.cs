/*
 * Extends the reference system observation with a Coordinates value. The base constructor builds
 * the ReferenceSystem from the other six arguments, and then the coordinates are stored.
 */
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    public class ReferenceSourceObservation : ReferenceSystemObservation, IReferenceSourceObservation
    {
        private Coordinates coordinates;

        public ReferenceSourceObservation(Coordinates coordinates, int id, string name, double epoch, int globalEpsgId,
            int ISOId, TectonicPlate tectonicPlate) : base(id, name, epoch, globalEpsgId, ISOId, tectonicPlate)
        {
            Coordinates = coordinates;
        }

        /// <summary>
        /// This member hides the base ObservationType, which is not virtual, rather than overriding
        /// it. Read through a ReferenceSystemObservation reference, the object reports
        /// ReferenceSystem; read through this class, it reports ReferenceSource.
        /// </summary>
        public ObservationType ObservationType => ObservationType.ReferenceSource;

        public Coordinates Coordinates
        {
            get => this.coordinates;
            private set => this.coordinates = value;
        }
    }
}
