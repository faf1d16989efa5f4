using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Value record for a 3D translation, sent and received under type id 6920.
    /// </summary>
    [global::Brimeto.Types.Data]
    internal class Translation : DeviceValueType
    {
        private TD64 Translation_x;
        private TD64 Translation_y;
        private TD64 Translation_z;
        public const ushort TranslationTypeId = 6920;

        /// <summary>
        /// Initializes a new instance of the <see cref="Translation"/> class. 
        /// </summary>
        public Translation()
        {
            // The components start at an explicit 0.0, so a default instance compares equal to any
            // other all-zero translation.
            Translation_x = new TD64(0.0);
            Translation_y = new TD64(0.0);
            Translation_z = new TD64(0.0);
        }

        /// <summary>
        /// Creates a fully customized instance of the <see cref="Translation"/> class.
        /// </summary>
        /// <param name="x">The translation x value.</param>
        /// <param name="y">The translation y value.</param>
        /// <param name="z">The translation z value.</param>
        public Translation(TD64 x, TD64 y, TD64 z)
        {
            Translation_x = x;
            Translation_y = y;
            Translation_z = z;
        }

        /// <summary>
        /// Gets the Translation x value.
        /// </summary>
        /// <value>The x value.</value>
        public TD64 X
        {
            get { return Translation_x; }
            set { Translation_x = value; }
        }

        /// <summary>
        /// Gets the Translation y value.
        /// </summary>
        /// <value>The y value.</value>
        public TD64 Y
        {
            get { return Translation_y; }
            set { Translation_y = value; }
        }

        /// <summary>
        /// Gets the Translation z value.
        /// </summary>
        /// <value>The z value.</value>
        public TD64 Z
        {
            get { return Translation_z; }
            set { Translation_z = value; }
        }

        /// <summary>
        /// Gets the tag id.
        /// </summary>
        /// <value>The tag id.</value>
        public override ushort Type_Id
        {
            // The tag id is fixed per class, so every instance reports 6920 whatever its values.
            get { return TranslationTypeId; }
        }

        /* If you change equals you must ALSO change hashcode, since they must be the same for similar objects */
        public override int GetHashCode() { return 0; }    //to silence ReSharper.
        public override bool Equals(Object obj)
        {
            if (obj == null)
                return false;

            // Only an exact Translation is compared field by field; derived or unrelated types
            // fall through to the base comparison.
            if (obj.GetType() != typeof(Translation))
                return base.Equals(obj);

            var o = (Translation)obj;

            // Components are compared in x, y, z order, and the first mismatch ends the check.
            if (!Translation_x.Equals(o.Translation_x))
                return false;

            if (!Translation_y.Equals(o.Translation_y))
                return false;

            if (!Translation_z.Equals(o.Translation_z))
                return false;

            return true;
        }

        //we need these.
        public static bool operator ==(Translation a, Translation b)
        {
            // If exactly one side is null the result is false; the casts to object keep this check
            // from calling the operator again.
            if (((object)a == null || (object)b == null) && ((object)a != null || (object)b != null))
                return false;

            // At this point both are null or both are non-null, so a null here means null == null,
            // which is true.
            if ((object)a == null)
                return true;
            return a.Equals(b);
        }

        public static bool operator !=(Translation a, Translation b)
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
                // The write order x, y, z must stay the same as the unpack order in
                // ParseBinaryStream, or values land in the wrong components.
                Translation_x.ToBinaryStream(writer);
                Translation_y.ToBinaryStream(writer);
                Translation_z.ToBinaryStream(writer);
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
                // Each component is replaced as it is read, so a failure partway leaves the
                // earlier components already overwritten.
                Brimeto.Types.Globals.UnPack(reader, out Translation_x);
                Brimeto.Types.Globals.UnPack(reader, out Translation_y);
                Brimeto.Types.Globals.UnPack(reader, out Translation_z);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The status is marked before rethrowing, so a caller that catches the exception
                // can still see that the parse failed.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
