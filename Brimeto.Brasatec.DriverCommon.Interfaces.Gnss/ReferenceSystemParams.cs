/*
 * Describes one reference system as a settable record: a frame id, a frame name, two more integer
 * identifiers and an epoch. None of the fields is checked against the others, so keeping them
 * consistent is the caller's job.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss
{
    public class ReferenceSystemParams
    {
        /// <summary>
        /// Unset integer ids read as 0 and the name reads as null, so a 0 cannot be told apart from
        /// a value that was never given.
        /// </summary>
        private int m_referenceFrameId;
        private string m_referenceFrameName;
        private int m_referenceGlobalEpsgId;
        private int m_referenceISOId;
        /// <summary>
        /// The epoch is a double and reads as 0.0 until it is set.
        /// </summary>
        private double m_referenceEpoch;

        public int ReferenceFrameId { get { return m_referenceFrameId; } set { m_referenceFrameId = value; } }

        public string ReferenceFrameName { get { return m_referenceFrameName; } set { m_referenceFrameName = value; } }

        public int ReferenceGlobalEpsgId { get { return m_referenceGlobalEpsgId; } set { m_referenceGlobalEpsgId = value; } }

        public int ReferenceISOId { get { return m_referenceISOId; } set { m_referenceISOId = value; } }

        public double ReferenceEpoch { get { return m_referenceEpoch; } set { m_referenceEpoch = value; } }
    }
}
