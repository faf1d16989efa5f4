/*
 * Groups the inputs a caller fills in and passes on as one object: a source reference system, a
 * separate global source, a target reference system and a tectonic plate value. Every property is
 * a plain get/set pair with no checks.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss
{
    public class MivimextionParameters
    {
        /// <summary>
        /// The three reference-system fields are class references and start as null, so anything
        /// reading this object must handle a system that was never set.
        /// </summary>
        private ReferenceSystemParams m_source;

        private ReferenceSystemParams m_sourceGlobal;
        private ReferenceSystemParams m_target;
        private TectonicPlate m_tectonicPlate;


        /// <summary>
        /// The setter stores the reference as given, so later changes to that ReferenceSystemParams
        /// object show up here too.
        /// </summary>
        public ReferenceSystemParams Source { get { return m_source; } set { m_source = value; } }

        public ReferenceSystemParams SourceGlobal { get { return m_sourceGlobal; } set { m_sourceGlobal = value; } }

        public ReferenceSystemParams Target { get { return m_target; } set { m_target = value; } }


        /// <summary>
        /// Like the others, this property passes its value straight through with no validation.
        /// </summary>
        public TectonicPlate TectonicPlate { get { return m_tectonicPlate; } set { m_tectonicPlate = value; } }
    }
}
