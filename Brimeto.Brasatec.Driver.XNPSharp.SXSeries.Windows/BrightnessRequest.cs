/*
 * Builds the request that changes video brightness on one camera. The object carries a Sensor
 * choice and a TS16 brightness value, and reports function id 7, interface 27, the name
 * ChangeVideoBrightness and a default timeout of 2. ToBinaryStream writes the sensor enum and then
 * the brightness value. Callers set both fields, through the two-argument constructor or the
 * properties, before writing.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
using System.ComponentModel;

namespace DeviceMessages
{
    [Request]
    class BrightnessRequest : DeviceRequest<BrightnessRequest>
    {
        /// <summary>
        /// Func_Id returns this constant, so the id is kept in one place.
        /// </summary>
        public const byte FunctionCode = 7;

        private Sensor cameraId;
        private TS16 brightness;

        public BrightnessRequest()
        {
            // Until a caller sets them, the camera is Sensor.None and the brightness is a zero
            // TS16.
            this.cameraId = Sensor.None;
            this.brightness = new TS16((short)0);
        }

        /// <summary>
        /// Arguments come in the same order the fields are written.
        /// </summary>
        public BrightnessRequest(
            Sensor cameraId,
            TS16 brightness)
        {
            this.cameraId = cameraId;
            this.brightness = brightness;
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

        public TS16 Brightness
        {
            get
            {
                return this.brightness;
            }
            set
            {
                this.brightness = value;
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
            get { return "ChangeVideoBrightness"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 27; }
        }

        public override TU16 DefaultTimeOut
        {
            // 2 is the value most requests in this interface use; the collimation query uses 0 and
            // panorama mode uses 3.
            get { return (ushort)2; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Wire order is the sensor first, then the brightness. A reader on the other side
                // that took them in another order would assign the wrong bytes to each field.
                CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
                this.brightness.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // Rethrows the same exception, so a write failure reaches the caller unchanged.
                throw;
            }
        }
    }
}
