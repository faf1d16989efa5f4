using Brimeto.Core.Battery;
using Brimeto.Brasatec.Interfaces.Power;

namespace Brimeto.Brasatec.Driver.XNPCommon.Implementation
{
    internal sealed partial class BrasatecPower
    {
        /// <summary>
        /// Reads the charging state from the battery flags: Charging set means charging, no
        /// battery or an unknown flag means not supported, anything else discharging.
        /// </summary>
        private static BatteryChargingState GetBatteryChargingState(Flag flag)
        {
            if ((flag & Flag.Charging) == Flag.Charging)
            {
                return BatteryChargingState.Charging;
            }
            if ((flag == Flag.NoBattery) || (flag == Flag.UnknownBatteryFlag))
            {
                return BatteryChargingState.NotSupported;
            }
            return BatteryChargingState.Discharging;
        }
    }
}
