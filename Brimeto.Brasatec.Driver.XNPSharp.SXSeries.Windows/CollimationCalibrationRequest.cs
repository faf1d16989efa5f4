/*
 * Builds the request that asks one camera for its collimation calibration. It carries only a
 * Sensor, which ToBinaryStream writes and ParseBinaryStream reads back in the same single-field
 * layout. It reports function id 15, interface 27 and a default timeout of 0. Parsing sets Parsed
 * to Complete on success, or to Failed before rethrowing any reader exception.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
using System.ComponentModel;

namespace DeviceMessages
{
    [Request]
    class CollimationCalibrationRequest : DeviceRequest<CollimationCalibrationRequest>
    {
        /// <summary>
        /// CollimationCalibrationResponse uses the same code 15 and name, and carries the two
        /// angles returned for this request.
        /// </summary>
        public const byte FunctionCode = 15;

        private Sensor cameraId;

        public CollimationCalibrationRequest()
        {
            // With no argument the request targets Sensor.None.
            this.cameraId = Sensor.None;
        }

        public CollimationCalibrationRequest(Sensor cameraId)
        {
            this.cameraId = cameraId;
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
            get { return "GetCameraCollimationCalibration"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 27; }
        }

        public override TU16 DefaultTimeOut
        {
            // The timeout is 0 here, while the setting requests in this interface use 2 or 3.
            get { return (ushort)0; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Mirrors ToBinaryStream: one sensor enum is read and nothing else.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
                // Complete is set only after the read returns.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Any exception from the reader marks the object Failed first, so callers can test
                // Parsed after catching.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
