/*
 * Describes a request that sets noise reduction for one sensor: a Tracking mode plus a threshold
 * and a strength value for each of two channel groups, the Y pair and the C pair. All six values
 * are held in private fields exposed through plain get and set properties, and can be given at
 * once through the six-argument constructor. The message names itself with function code 15 on
 * interface 51 and reports itself as not internal.
 */
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Request]
    internal class SetNoiseReduction3DRequest : DeviceRequest<SetNoiseReduction3DRequest>
    {
        private Sensor cameraId;
        private Tracking mode;
        private TU32 yNoiseThreshold;
        private TU32 yFilterStrength;
        private TU32 cNoiseThreshold;
        private TU32 cFilterStrength;

        /// <summary>
        /// The default state is Sensor.None, Tracking.Off and four TU32 values from their
        /// parameterless constructor, so each field holds an object before any setter runs.
        /// </summary>
        public SetNoiseReduction3DRequest()
        {
            this.cameraId = Sensor.None;
            this.mode = Tracking.Off;
            this.yNoiseThreshold = new TU32();
            this.yFilterStrength = new TU32();
            this.cNoiseThreshold = new TU32();
            this.cFilterStrength = new TU32();
        }

        /// <summary>
        /// Arguments are assigned in declaration order: Y threshold, Y strength, C threshold, C
        /// strength; swapping two of these same-typed TU32 arguments at a call site compiles
        /// without error, so callers must keep this order.
        /// </summary>
        public SetNoiseReduction3DRequest(Sensor cameraId, Tracking mode, TU32 yNoiseThreshold, TU32 yFilterStrength, TU32 cNoiseThreshold, TU32 cFilterStrength)
        {
            this.cameraId = cameraId;
            this.mode = mode;
            this.yNoiseThreshold = yNoiseThreshold;
            this.yFilterStrength = yFilterStrength;
            this.cNoiseThreshold = cNoiseThreshold;
            this.cFilterStrength = cFilterStrength;
        }

        /// <summary>
        /// Public const so other code can use the function code without an instance; Func_Id
        /// returns this value.
        /// </summary>
        public const byte RequestFunctionCode = 15;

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

        public Tracking Mode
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

        public TU32 YNoiseThreshold
        {
            get
            {
                return this.yNoiseThreshold;
            }
            set
            {
                this.yNoiseThreshold = value;
            }
        }

        public TU32 YFilterStrength
        {
            get
            {
                return this.yFilterStrength;
            }
            set
            {
                this.yFilterStrength = value;
            }
        }

        public TU32 CNoiseThreshold
        {
            get
            {
                return this.cNoiseThreshold;
            }
            set
            {
                this.cNoiseThreshold = value;
            }
        }

        public TU32 CFilterStrength
        {
            get
            {
                return this.cFilterStrength;
            }
            set
            {
                this.cFilterStrength = value;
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
                return "SetNoiseReduction3D";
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
