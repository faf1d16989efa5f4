/*
 * Wraps an immutable ReferenceSystem in an observation reported as
 * ObservationType.ReferenceSystem. The observation's constructor takes the six descriptive values
 * and builds the ReferenceSystem itself, so callers never supply one directly. ReferenceSystem
 * keeps all six values in readonly fields and exposes them only through getters.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    public class ReferenceSystemObservation : IReferenceSystemObservation
    {
        private readonly IReferenceSystem referenceSystem;

        public ReferenceSystemObservation(int id, string name, double epoch, int globalEpsgId, int isoId,
            TectonicPlate tectonicPlate)
        {
            // The instance is created once here, and because the field is readonly, every read of
            // ReferenceSystem returns this same instance.
            this.referenceSystem = new ReferenceSystem(id, name, epoch, globalEpsgId, isoId, tectonicPlate);
        }

        public ObservationType ObservationType => ObservationType.ReferenceSystem;

        public IReferenceSystem ReferenceSystem => this.referenceSystem;
    }

    public class ReferenceSystem : IReferenceSystem
    {
        private readonly int id;
        private readonly TectonicPlate tectonicPlate;
        private readonly double epoch;
        private readonly int isoId;
        private readonly string name;
        private readonly int globalEpsgId;

        /// <summary>
        /// id, globalEpsgId and isoId are all ints, and globalEpsgId comes before isoId, so
        /// argument order must match exactly. No value is checked, and name may be null.
        /// </summary>
        public ReferenceSystem(int id, string name, double epoch, int globalEpsgId, int isoId,
            TectonicPlate tectonicPlate)
        {
            this.id = id;
            this.tectonicPlate = tectonicPlate;
            this.isoId = isoId;
            this.epoch = epoch;
            this.name = name;
            this.globalEpsgId = globalEpsgId;
        }

        public int Id => this.id;

        public TectonicPlate TectonicPlate => this.tectonicPlate;

        public double Epoch => this.epoch;

        public int ISOId => this.isoId;

        public string Name => this.name;

        public int GlobalEpsgId => this.globalEpsgId;
    }
}
