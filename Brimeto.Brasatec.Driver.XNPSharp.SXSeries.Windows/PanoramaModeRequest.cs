/*
 * Builds the request that turns panorama mode on or off for one camera. It holds a TBool flag and
 * a Sensor, and reports function id 16, interface 27 and a default timeout of 3. ToBinaryStream
 * writes the flag and then the sensor. ParseBinaryStream reads them back in that order and records
 * success or failure in Parsed. Unlike the other camera requests in this interface, the flag comes
 * before the sensor in both the constructor and the byte layout.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
using System.ComponentModel;

namespace DeviceMessages
{
    [Request]
    class PanoramaModeRequest : DeviceRequest<PanoramaModeRequest>
    {
        public const byte FunctionCode = 16;

        /// <summary>
        /// Declared, constructed and serialized before cameraId. The other requests here put the
        /// Sensor first.
        /// </summary>
        private TBool active;
        private Sensor cameraId;

        public PanoramaModeRequest()
        {
            // The default flag is a parameterless TBool, and the camera is Sensor.None.
            this.active = new TBool();
            this.cameraId = Sensor.None;
        }

        /// <summary>
        /// Argument order (active, then cameraId) matches the wire order.
        /// </summary>
        public PanoramaModeRequest(
            TBool active,
            Sensor cameraId)
        {
            this.active = active;
            this.cameraId = cameraId;
        }

        public TBool Active
        {
            get
            {
                return this.active;
            }
            set
            {
                this.active = value;
            }
        }

        public Sensor CameraId
        {
            get
            {
                return this.cameraId;
            }
            set
            {
                this.cameraId = value;
            }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            get { return FunctionCode; }
        }

        public override string Func_Name
        {
            get { return "SetPanoramaMode"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 27; }
        }

        public override TU16 DefaultTimeOut
        {
            // 3 is the largest default timeout among these messages; the others use 2 or 0.
            get { return (ushort)3; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The flag is written first. Reversing these two lines would break
                // ParseBinaryStream and any peer expecting this layout.
                this.active.ToBinaryStream(writer);
                CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Globals.UnPack fills the field through its out parameter. The flag is read
                // first, matching ToBinaryStream.
                Globals.UnPack(reader, out this.active);
                this.cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
                // Reached only after both fields have been read.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // If the sensor read fails after the flag was read, the new flag value stays in
                // the field while Parsed is Failed.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
