/*
 * Builds the request that changes video sharpness on one camera. It holds a Sensor and a TU16
 * sharpness value, and reports function id 10, interface 27, the name ChangeVideoSharpness and a
 * default timeout of 2. ToBinaryStream writes the sensor enum and then the sharpness value, so
 * callers must set both before sending.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
using System.ComponentModel;

namespace DeviceMessages
{
    [Request]
    class SharpnessRequest : DeviceRequest<SharpnessRequest>
    {
        /// <summary>
        /// Returned by Func_Id.
        /// </summary>
        public const byte FunctionCode = 10;

        private Sensor cameraId;
        /// <summary>
        /// Unlike brightness, which is a TS16, sharpness is held as a TU16.
        /// </summary>
        private TU16 sharpness;

        public SharpnessRequest()
        {
            this.cameraId = Sensor.None;
            // Defaults are Sensor.None and a TU16 built from zero.
            this.sharpness = new TU16((ushort)0);
        }

        /// <summary>
        /// Parameters follow the wire order: camera, then sharpness.
        /// </summary>
        public SharpnessRequest(
            Sensor cameraId,
            TU16 sharpness)
        {
            this.cameraId = cameraId;
            this.sharpness = sharpness;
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

        public TU16 Sharpness
        {
            get
            {
                return this.sharpness;
            }
            set
            {
                this.sharpness = value;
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
            get { return "ChangeVideoSharpness"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 27; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return (ushort)2; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The sensor enum precedes the sharpness bytes. Changing the order would change
                // the message layout.
                CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
                this.sharpness.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // Rethrows without wrapping, so the caller sees the original error.
                throw;
            }
        }
    }
}
