using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// A pose is a Translation followed by a Rotation, tagged with type id 6919.
    /// </summary>
    [global::Brimeto.Types.Data]
    internal class Pose : DeviceValueType
    {
        private Translation Translation;
        private Rotation Rotation;
        public const ushort PoseTypeId = 6919;

        /// <summary>
        /// Initializes a new instance of the <see cref="Pose"/> class. 
        /// </summary>
        public Pose()
        {
            // The parts are created here so that Equals and ToBinaryStream have objects to call
            // into after default construction.
            Translation = new Translation();
            Rotation = new Rotation();
        }

        /// <summary>
        /// Creates a fully customized instance of the <see cref="Pose"/> class.
        /// </summary>
        /// <param name="translation">The translation class.</param>
        /// <param name="rotation">The rotation class.</param>
        public Pose(Translation translation, Rotation rotation)
        {
            // The references are stored as given, not copied, so later changes to these objects
            // show through this pose.
            Translation = translation;
            Rotation = rotation;
        }

        /// <summary>
        /// Gets the Translation value.
        /// </summary>
        /// <value>The Translation value.</value>
        public Translation PoseTranslation
        {
            get { return Translation; }
            set { Translation = value; }
        }

        /// <summary>
        /// Gets the Rotation value.
        /// </summary>
        /// <value>The Rotation value.</value>
        public Rotation PoseRotation
        {
            get { return Rotation; }
            set { Rotation = value; }
        }

        /// <summary>
        /// Gets the tag id.
        /// </summary>
        /// <value>The tag id.</value>
        public override ushort Type_Id
        {
            get { return PoseTypeId; }
        }

        /* If you change equals you must ALSO change hashcode, since they must be the same for similar objects */
        public override int GetHashCode() { return 0; }    //to silence ReSharper.
        public override bool Equals(Object obj)
        {
            if (obj == null)
                return false;

            // Only an exact Pose is compared part by part; other types fall through to the base
            // comparison.
            if (obj.GetType() != typeof(Pose))
                return base.Equals(obj);

            var o = (Pose)obj;

            // This relies on the Translation and Rotation overrides of Equals, so two poses match
            // when their parts match by value.
            if (!Translation.Equals(o.Translation))
                return false;

            if (!Rotation.Equals(o.Rotation))
                return false;

            return true;
        }

        //we need these.
        public static bool operator ==(Pose a, Pose b)
        {
            // Two null poses are equal; a single null is unequal.
            if (((object)a == null || (object)b == null) && ((object)a != null || (object)b != null))
                return false;

            if ((object)a == null)
                return true;
            return a.Equals(b);
        }

        public static bool operator !=(Pose a, Pose b)
        {
            return !(a == b);
        }

        /// <summary>
        /// This function will write this packet if the correct format to the binary writer.
        /// </summary>
        /// <param name="writer">The writer.</param>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                // The translation is written before the rotation, and ParseBinaryStream must
                // unpack them in the same order.
                Translation.ToBinaryStream(writer);
                Rotation.ToBinaryStream(writer);
            }
            catch (Exception) { throw; }
        }

        /// <summary>
        /// This function parses the byte stream from the IP driver and
        /// stores the package into the destinated variables.
        /// </summary>
        /// <param name="reader">The reader.</param>
        /// <param name="count">The count.</param>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // The unpacked objects replace the existing Translation and Rotation references
                // rather than filling them in.
                Brimeto.Types.Globals.UnPack(reader, out Translation);
                Brimeto.Types.Globals.UnPack(reader, out Rotation);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The status is set before rethrowing; if the rotation fails, the translation has
                // already been replaced.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
