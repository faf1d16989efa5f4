using Brimeto.Core.CommonTypes;
using Brimeto.Core.DeviceCommon;
using Brimeto.Core.OneWireManagement;
using System;

using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.SupervisorDiagnostic;
using Brimeto.Core.WirelessNetworking;

namespace Brimeto.Core.Supervisor
{
///<summary>[Enable actual LED to be activated on certain period, duty cycle compared to total cycle]</summary>
    [Brimeto.Types.Data]
    internal class LedCycleDuty : Brimeto.Types.Devices.DeviceValueType
    {
        /// <summary>
        /// Each of the three fields starts as a new TU32 rather than null, so Equals can compare
        /// fields of a default-built record without a null check.
        /// </summary>
        public LedCycleDuty()
        {
            this.__TotalCycle = new Brimeto.Types.TU32();//[The whole cycle, in millisecond]
            this.__DutyCycle = new Brimeto.Types.TU32();//[Enable duration, in millisecond, it should be smaller than Total Cycle]
            this.__LedId = new Brimeto.Types.TU32();//[LED physical ID]
        }
        /// <param name="totalCycle">[The whole cycle, in millisecond]</param>
        /// <param name="dutyCycle">[Enable duration, in millisecond, it should be smaller than Total Cycle]</param>
        /// <param name="ledId">[LED physical ID]</param>
        public LedCycleDuty(Brimeto.Types.TU32 totalCycle, Brimeto.Types.TU32 dutyCycle, Brimeto.Types.TU32 ledId)
        {
            // The given objects are stored as they are, so a later change to one of them shows
            // through this record.
            this.__TotalCycle = totalCycle;
            this.__DutyCycle = dutyCycle;
            this.__LedId = ledId;
        }

        Brimeto.Types.TU32 __TotalCycle;
        /// <summary>[The whole cycle, in millisecond]</summary>
        public Brimeto.Types.TU32 TotalCycle { get { return this.__TotalCycle; } set { this.__TotalCycle = value; } }

        Brimeto.Types.TU32 __DutyCycle;
        /// <summary>[Enable duration, in millisecond, it should be smaller than Total Cycle]</summary>
        public Brimeto.Types.TU32 DutyCycle { get { return this.__DutyCycle; } set { this.__DutyCycle = value; } }

        Brimeto.Types.TU32 __LedId;
        /// <summary>[LED physical ID]</summary>
        public Brimeto.Types.TU32 LedId { get { return this.__LedId; } set { this.__LedId = value; } }

        public const ushort TypeId = 65281;
        public override ushort Type_Id { get { return TypeId; } }
        /// <summary>
        /// Every instance hashes to 0, which keeps the hash in agreement with the field-wise Equals
        /// even though the fields are mutable. Hashed collections still work but fall back to
        /// linear comparison.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            // Only an exact LedCycleDuty is compared field by field; a subclass instance goes to
            // base.Equals instead.
            if (obj.GetType() == typeof(LedCycleDuty))
            {
                LedCycleDuty v = (LedCycleDuty)obj;
                if (!this.__TotalCycle.Equals(v.__TotalCycle)) return false;
                if (!this.__DutyCycle.Equals(v.__DutyCycle)) return false;
                if (!this.__LedId.Equals(v.__LedId)) return false;
                return true;
            }
            return base.Equals(obj);
        }
        /// <summary>
        /// Two nulls are equal and a null left side never equals a live object. A live left side
        /// with a null right side goes to Equals, which returns false.
        /// </summary>
        public static bool operator ==(LedCycleDuty a, LedCycleDuty b)
        {
            if ((object)a == null && (object)b == null)
                return true;
            if ((object)a == null)
                return false;
            return a.Equals(b);  
        }
        public static bool operator !=(LedCycleDuty a, LedCycleDuty b)
        {
            return !(a == b);
        }
    }
}
