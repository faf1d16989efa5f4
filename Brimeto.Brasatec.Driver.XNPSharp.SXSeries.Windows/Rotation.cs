using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Value record for a 3D rotation, given as three components and tagged with type id 6921.
    /// </summary>
    [global::Brimeto.Types.Data]
    internal class Rotation : DeviceValueType
    {
        private TD64 Rxx;
        private TD64 Ryy;
        private TD64 Rzz;
        public const ushort RotationTypeId = 6921;

        /// <summary>
        /// Initializes a new instance of the <see cref="Rotation"/> class. 
        /// </summary>
        public Rotation()
        {
            // The components use the parameterless TD64 constructor, unlike Translation, which
            // sets 0.0 explicitly.
            Rxx = new TD64();
            Ryy = new TD64();
            Rzz = new TD64();
        }

        /// <summary>
        /// Creates a fully customized instance of the <see cref="Rotation"/> class.
        /// </summary>
        /// <param name="rotX">The x unit vector value.</param>
        /// <param name="rotY">The y unit vector value.</param>
        /// <param name="rotZ">The z unit vector value.</param>
        public Rotation(TD64 rotX, TD64 rotY, TD64 rotZ)
        {
            Rxx = rotX;
            Ryy = rotY;
            Rzz = rotZ;
        }

        /// <summary>
        /// Gets the Rotation x value.
        /// </summary>
        /// <value>The x value.</value>
        public TD64 RotationX
        {
            get { return Rxx; }
            set { Rxx = value; }
        }

        /// <summary>
        /// Gets the Rotation y value.
        /// </summary>
        /// <value>The y value.</value>
        public TD64 RotationY
        {
            get { return Ryy; }
            set { Ryy = value; }
        }

        /// <summary>
        /// Gets the Rotation z value.
        /// </summary>
        /// <value>The z value.</value>
        public TD64 RotationZ
        {
            get { return Rzz; }
            set { Rzz = value; }
        }

        /// <summary>
        /// Gets the tag id.
        /// </summary>
        /// <value>The tag id.</value>
        public override ushort Type_Id
        {
            // The tag id is fixed at 6921 for every instance.
            get { return RotationTypeId; }
        }

        /* If you change equals you must ALSO change hashcode, since they must be the same for similar objects */
        public override int GetHashCode() { return 0; }    //to silence ReSharper.
        public override bool Equals(Object obj)
        {
            if (obj == null)
                return false;

            // Only an exact Rotation is compared by value; any other type falls through to the
            // base comparison.
            if (obj.GetType() != typeof(Rotation))
                return base.Equals(obj);

            var o = (Rotation)obj;

            if (!Rxx.Equals(o.Rxx))
                return false;

            if (!Ryy.Equals(o.Ryy))
                return false;

            if (!Rzz.Equals(o.Rzz))
                return false;

            return true;
        }

        //we need these.
        public static bool operator ==(Rotation a, Rotation b)
        {
            // Null handling matches Translation: two nulls are equal, and a single null is
            // unequal.
            if (((object)a == null || (object)b == null) && ((object)a != null || (object)b != null))
                return false;

            if ((object)a == null)
                return true;
            return a.Equals(b);
        }

        public static bool operator !=(Rotation a, Rotation b)
        {
            return !(a == b);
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
                // The read order Rxx, Ryy, Rzz is the wire layout; components read before a
                // failure keep their new values.
                Brimeto.Types.Globals.UnPack(reader, out Rxx);
                Brimeto.Types.Globals.UnPack(reader, out Ryy);
                Brimeto.Types.Globals.UnPack(reader, out Rzz);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The status is set to PARSE_ERROR before rethrowing, so it never stays at
                // PACKAGE_OK after a failed read.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
