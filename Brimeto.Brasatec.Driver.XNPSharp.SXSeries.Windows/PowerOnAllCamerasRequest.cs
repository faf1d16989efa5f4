/*
 * Request, function 16 on interface 39, whose only payload is a DevicePowerState value from
 * Brimeto.Core.XnpInternal. The value is written and read with the enum helpers of
 * CalrivoSerializeRoot. Its default timeout is 4, unlike the zero used by the other interface 39
 * requests here.
 */
using System;
using System.IO;
using Brimeto.Core.XnpInternal;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
    [RequestAttribute()]
    class PowerOnAllCamerasRequest : Brimeto.Types.Devices.DeviceRequest<PowerOnAllCamerasRequest> {
        
        /// <summary>
        /// The power state sent to the device; no camera is selected in this message.
        /// </summary>
        private DevicePowerState powerState;
        
        public const byte MessageId = ((byte)(16));
        
        public PowerOnAllCamerasRequest() {
            // new DevicePowerState() gives the type's default value, which is what is sent if
            // PowerState is never assigned.
            this.powerState = new DevicePowerState();
        }
        
        /// <summary>
        /// Takes any DevicePowerState without checking it.
        /// </summary>
        public PowerOnAllCamerasRequest(DevicePowerState powerState) {
            this.powerState = powerState;
        }
        
        public DevicePowerState PowerState {
            get {
                return powerState;
            }
            set {
                powerState = value;
            }
        }
        
        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal {
            get {
                return false;
            }
        }
        
        public override byte Func_Id {
            get {
                return ((byte)(16));
            }
        }
        
        public override string Func_Name {
            get {
                return "PowerOnAllCameras";
            }
        }
        
        public override byte Func_InterfaceId {
            get {
                return ((byte)(39));
            }
        }
        
        public override TU16 DefaultTimeOut {
            get {
                return ((TU16)((ushort)(4)));
            }
        }
        
        /// <summary>
        /// Writes only the power state, so the payload holds no camera selection.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) {
            try {
                CalrivoSerializeRoot.WriteEnum<DevicePowerState>(this.powerState, writer);
            } catch (Exception) {
                throw;
            }
        }
        
        /// <summary>
        /// count is ignored, and one enum value is read.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count) {
            try {
                // The result of ReadEnum is cast back to DevicePowerState before it is stored.
                this.powerState = (DevicePowerState)CalrivoSerializeRoot.ReadEnum<DevicePowerState>(reader);
                base.Parsed = ParsedStatus.Complete;
            } catch (Exception) {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
