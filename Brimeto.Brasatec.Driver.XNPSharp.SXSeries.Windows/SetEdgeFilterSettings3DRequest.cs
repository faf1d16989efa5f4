/*
 * Describes a request message that carries three settings for one sensor: the sensor, a Visibility
 * mode and a TU32 kernel level. The values can be supplied through the three-argument constructor
 * or set later through the properties. The message identifies itself with function code 16 on
 * interface 51, the same code, name and interface returned by the matching response class, and
 * reports itself as not internal.
 */
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Request]
    internal class SetEdgeFilterSettings3DRequest : DeviceRequest<SetEdgeFilterSettings3DRequest>
    {
        private Sensor cameraId;
        private Visibility mode;
        private TU32 kernelLevel;
        /// <summary>
        /// The parameterless form starts from Sensor.None, Visibility.Hidden and a TU32 built by
        /// its parameterless constructor, so every field holds a value before any property is set.
        /// </summary>
        public SetEdgeFilterSettings3DRequest()
        {
            this.cameraId = Sensor.None;
            this.mode = Visibility.Hidden;
            this.kernelLevel = new TU32();
        }

        /// <summary>
        /// Stores the given values as they are; no range or null checks are made here.
        /// </summary>
        public SetEdgeFilterSettings3DRequest(Sensor cameraId, Visibility mode, TU32 kernelLevel)
        {
            this.cameraId = cameraId;
            this.mode = mode;
            this.kernelLevel = kernelLevel;
        }

        public const byte RequestFunctionCode = 16;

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

        public Visibility Mode
        {
            get
            {
                return this.mode;
            }
            set
            {
                this.mode = value;
            }
        }

        public TU32 KernelLevel
        {
            get
            {
                return this.kernelLevel;
            }
            set
            {
                this.kernelLevel = value;
            }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return RequestFunctionCode;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "SetEdgeFilterSettings3D";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 51;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 0;
            }
        }
    }
}
