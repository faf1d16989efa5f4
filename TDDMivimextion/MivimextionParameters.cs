/*
 * Result types of InitializeTimeDependentMivimextion, whose internal setters let only this
 * assembly fill them.
 */
namespace TDDMivimextion
{
    /// <summary>
    /// Mivimextion parameters for an initiated mivimextion
    /// </summary>
    public class MivimextionParameters
    {
        /// <summary>
        /// Source, Target and SourceGlobal stay null when the native reference frame id is 0, while
        /// TectonicPlate is always mapped back.
        /// </summary>
        public ReferenceSystem Source { get; internal set; }
        public ReferenceSystem Target { get; internal set; }
        public ReferenceSystem SourceGlobal { get; internal set; }
        public TectonicPlate TectonicPlate { get; internal set; }
    }

    public class ReferenceSystem
    {
        public int ReferenceFrameId { get; internal set; }
        public string ReferenceFrameName { get; internal set; }
        public int ReferenceISOId { get; internal set; }
        public int ReferenceGlobalEpsgId { get; internal set; }
        public double ReferenceEpoch { get; internal set; }
    }
}
