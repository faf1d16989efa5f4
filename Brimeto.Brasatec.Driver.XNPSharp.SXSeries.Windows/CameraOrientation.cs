using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// An orientation flag paired with the camera it applies to, tagged with type id 6922; the type
    /// is marked Obsolete.
    /// </summary>
    [Obsolete]
    [global::Brimeto.Types.Data]
    internal class CameraOrientation : DeviceValueType
    {
        private TBool isUpSideDown;
        private Sensor cameraId;
        public const ushort CameraOrientationTypeId = 6922;

        /// <summary>
        /// Initializes a new instance of the <see cref="CameraOrientation"/> class. 
        /// </summary>
        public CameraOrientation()
        {
            // A default instance uses a default TBool and Sensor.None.
            isUpSideDown = new TBool();
            cameraId = Sensor.None;
        }
        
        /// <summary>
        /// Creates a fully customized instance of the <see cref="CameraOrientation"/> class.
        /// </summary>
        /// <param name="isUpsideDown">The upside down orientation flag.</param>
        /// <param name="cameraId">Camera ID for picture.</param>
        public CameraOrientation(TBool isUpsideDown, Sensor cameraId)
        {
            this.isUpSideDown = isUpsideDown;
            this.cameraId = cameraId;
        }

        /// <summary>
        /// Gets the status of SX10's orientation.
        /// </summary>
        /// <value>True if SX10 is in an up side down orientation, otherwise False.</value>
        public TBool IsUpsideDown
        {
            get { return isUpSideDown; }
            set { isUpSideDown = value; }
        }

        /// <summary>
        /// Gets the camera ID of originating image.
        /// </summary>
        /// <value>The camera ID of originating image.</value>
        public Sensor CameraId
        {
            get { return cameraId; }
            set { cameraId = value; }
        }

        /// <summary>
        /// Gets the tag id.
        /// </summary>
        /// <value>The tag id.</value>
        public override ushort Type_Id
        {
            // The tag id is fixed at 6922.
            get { return CameraOrientationTypeId; }
        }

        /* If you change equals you must ALSO change hashcode, since they must be the same for similar objects */
        public override int GetHashCode() { return 0; }    //to silence ReSharper.
        public override bool Equals(Object obj)
        {
            if (obj == null)
                return false;

            // Only an exact CameraOrientation is compared field by field; other types use the base
            // comparison.
            if (obj.GetType() != typeof(CameraOrientation))
                return base.Equals(obj);

            var o = (CameraOrientation)obj;

            // Both the flag and the camera must match for two instances to be equal.
            if (!isUpSideDown.Equals(o.isUpSideDown))
                return false;

            if (!cameraId.Equals(o.cameraId))
                return false;

            return true;
        }

        //we need these.
        public static bool operator ==(CameraOrientation a, CameraOrientation b)
        {
            // Two nulls are equal; a single null is unequal.
            if (((object)a == null || (object)b == null) && ((object)a != null || (object)b != null))
                return false;

            if ((object)a == null)
                return true;
            return a.Equals(b);
        }

        public static bool operator !=(CameraOrientation a, CameraOrientation b)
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
                isUpSideDown.ToBinaryStream(writer);
                // The camera goes through the generic enum writer, so its wire form comes from the
                // Sensor enum encoding, not from a TD64 or TBool.
                CalrivoSerializeRoot.WriteEnum<Sensor>(cameraId, writer);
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
                Brimeto.Types.Globals.UnPack(reader, out isUpSideDown);
                // The flag is read first and the camera second, matching the write order in
                // ToBinaryStream.
                cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The status is recorded before rethrowing; if only the camera read fails, the
                // flag has already been updated.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
