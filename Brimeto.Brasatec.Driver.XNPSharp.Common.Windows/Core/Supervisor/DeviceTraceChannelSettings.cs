/*
 * Pairs one target device with the settings of its trace channels as a serializable device value.
 * Equality compares the two fields in order. The binary form writes the device first and the
 * settings array second, and ParseBinaryStream reads them back in that same order before marking
 * the object as parsed.
 */
using Brimeto.Core.CommonTypes;
using Brimeto.Core.DeviceCommon;

using Brimeto.Types;
using Brimeto.Types.Devices;
using System.IO;
using System.Linq;
using Brimeto.Core.SupervisorDiagnostic;
using Brimeto.Core.WirelessNetworking;

namespace Brimeto.Core.Supervisor
{
///<summary>[Information returned from trace channel, used for input to cloud]</summary>
    [Brimeto.Types.Data]
    internal class DeviceTraceChannelSettings : Brimeto.Types.Devices.DeviceValueType
    {
        public DeviceTraceChannelSettings()
        {
            // Both fields start as new objects rather than null, because Equals and ToBinaryStream
            // call methods on them directly.
            this.__Device = new Brimeto.Core.CommonTypes.DeviceInstance();//[Target device]
            this.__TraceChannelSettings = new Brimeto.Types.TArray<Brimeto.Core.DeviceCommon.TraceChannelSetting>();//[Settings of all trace channels]
        }
        /// <param name="device">[Target device]</param>
        /// <param name="traceChannelSettings">[Settings of all trace channels]</param>
        public DeviceTraceChannelSettings(Brimeto.Core.CommonTypes.DeviceInstance device, Brimeto.Types.TArray<Brimeto.Core.DeviceCommon.TraceChannelSetting> traceChannelSettings)
        {
            this.__Device = device;
            this.__TraceChannelSettings = traceChannelSettings;
        }

        Brimeto.Core.CommonTypes.DeviceInstance __Device;
        /// <summary>[Target device]</summary>
        public Brimeto.Core.CommonTypes.DeviceInstance Device { get { return this.__Device; } set { this.__Device = value; } }

        Brimeto.Types.TArray<Brimeto.Core.DeviceCommon.TraceChannelSetting> __TraceChannelSettings;
        /// <summary>[Settings of all trace channels]</summary>
        public Brimeto.Core.DeviceCommon.TraceChannelSetting[] TraceChannelSettings { get { return this.__TraceChannelSettings; } set { this.__TraceChannelSettings = value; } }

        public const ushort TypeId = 65288;
        public override ushort Type_Id { get { return TypeId; } }
        public override int GetHashCode()
        {
            // A constant hash means objects that Equals considers equal always share a hash value,
            // even after their mutable fields change.
            return 0;
        }
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            // Only an exact DeviceTraceChannelSettings matches here; a derived type or any other
            // object falls through to base.Equals.
            if (obj.GetType() == typeof(DeviceTraceChannelSettings))
            {
                DeviceTraceChannelSettings v = (DeviceTraceChannelSettings)obj;
                if (!this.__Device.Equals(v.__Device)) return false;
                if (!this.__TraceChannelSettings.Equals(v.__TraceChannelSettings)) return false;
                return true;
            }
            return base.Equals(obj);
        }
        public static bool operator ==(DeviceTraceChannelSettings a, DeviceTraceChannelSettings b)
        {
            // Two null operands are equal, a null left operand against a non-null right is
            // unequal, and otherwise Equals decides, returning false for a null right.
            if ((object)a == null && (object)b == null)
                return true;
            if ((object)a == null)
                return false;
            return a.Equals(b);  
        }
        public static bool operator !=(DeviceTraceChannelSettings a, DeviceTraceChannelSettings b)
        {
            return !(a == b);
        }
        public override void ToBinaryStream(System.IO.BinaryWriter writer) { try {
// The field order here is the wire layout and must stay in step with the reads in
// ParseBinaryStream.
this.__Device.ToBinaryStream(writer);//[Target device]
this.__TraceChannelSettings.ToBinaryStream(writer);//[Settings of all trace channels]
} catch(System.Exception) {throw;} }
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) { try {
//[Target device]
Globals.UnPack(reader, out this.__Device);
//[Settings of all trace channels]
Globals.UnPack(reader, out this.__TraceChannelSettings);
// Complete is set only after both fields unpack; any exception marks the object Failed and is
// rethrown to the caller.
this.Parsed = ParsedStatus.Complete;
} catch(System.Exception) {this.Parsed = ParsedStatus.Failed; throw;} }
    }
}
