using System.Collections.Generic;
using Brimeto.Core.Battery;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Power;
using Brimeto.Brasatec.Interfaces.Power;

namespace Brimeto.Brasatec.Driver.XNPCommon.Implementation
{
    /// <summary>
    /// This class implements the Power Subsystem interface for the XNP family of receivers
    /// </summary>
    internal sealed partial class BrasatecPower : BrasatecPowerBase, ICleanable
    {
        /// <summary>
        /// Holds the primary internal battery
        /// </summary>
        private readonly InternalBattery primaryInternalBattery;

        /// <summary>
        /// Holds the backup internal battery
        /// </summary>
        private readonly InternalBattery backupInternalBattery;

        /// <summary>
        /// Holds the external battery
        /// </summary>
        private readonly ExternalPower externalPower;

        /// <summary>
        /// Holds the xnp instrument object
        /// </summary>
        private readonly WelvotroInstrument xnpInstrument;

        /// <summary>
        /// Holds a reference to the sensor that owns this Power Subsystem
        /// </summary>
        private readonly SensorBase sensor;

        /// <summary>
        /// Initializes a new instance of the <see cref="BrasatecPower" /> class.
        /// </summary>
        /// <param name="instrument">The xnp.</param>
        /// <param name="sensor">The sensor that owns this subsystem.</param>
        public BrasatecPower(WelvotroInstrument instrument, SensorBase sensor)
        {
            // save the power object
            this.xnpInstrument = instrument;
            // The sensor is passed as the sender whenever the current power source change is
            // raised.
            this.sensor = sensor;

            // create the internal battery objects
            this.primaryInternalBattery = new InternalBattery("Internal", 0, default(BatteryChargingState), BatteryState.Unknown);
            // Both batteries start at level 0 with an Unknown state until the first battery report
            // arrives.
            this.backupInternalBattery = new InternalBattery("Backup", 0, default(BatteryChargingState), BatteryState.Unknown);

            // create the external power instance
            this.externalPower = new ExternalPower("External", ExternalPowerState.Unknown);

            // subscribe to battery updates
            this.xnpInstrument.BatteryUpdated += this.XnpInstrument_BatteryUpdated;

            // set the default power source
            this.CurrentPowerSource = this.primaryInternalBattery;
        }

        /// <summary>
        /// Handles the BatteryUpdated event of the xnpInstrument control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="T:Brimeto.Brasatec.DriverCommon.BatteryStatusUpdateEventArgs"/> instance containing the event data.</param>
        private void XnpInstrument_BatteryUpdated(object sender, BatteryStatusUpdateEventArgs e)
        {
            // backup battery details
            if (e.Status.BackupBatteryFlag != Flag.NoBattery)
            {
                this.backupInternalBattery.Level = (int)e.Status.BackupBatteryLifePercent;
                this.backupInternalBattery.State = GetPowerSourceState(e.Status.BackupBatteryFlag);
                this.backupInternalBattery.ChargingState = GetBatteryChargingState(e.Status.BackupBatteryFlag);
                // A zero voltage reading does not make the backup the active source, but its
                // level, state and charging state above are still updated.
                if (e.Status.BackupBatteryVoltage > 0)
                {
                    // OK, there is a backup battery - this fixes the current issue with unknown backup battery state when using
                    // battery that has no backup battery - in that case we would take the state of the main battery if the power
                    // is not on external.
                    this.CurrentPowerSource = this.backupInternalBattery;
                }
            }

            // main battery details
            if (e.Status.BatteryFlag != Flag.NoBattery)
            {
                this.primaryInternalBattery.Level = (int)e.Status.BatteryLifePercent;
                this.primaryInternalBattery.State = GetPowerSourceState(e.Status.BatteryFlag);
                this.primaryInternalBattery.ChargingState = GetBatteryChargingState(e.Status.BatteryFlag);
                // A negative current or average current is taken to mean the main battery is
                // discharging, and that overrides a backup selection made above in the same
                // report.
                if ((e.Status.BatteryCurrent < 0) || (e.Status.BatteryAverageCurrent < 0))
                {
                    this.CurrentPowerSource = this.primaryInternalBattery;
                }
            }

            // ac status
            this.externalPower.State = GetExternalPowerState(e.Status.AcLine);
            if (e.Status.AcLine != Ac.Offline)
            {
                // External power is checked last, so any AC state other than offline takes
                // priority over both batteries.
                this.CurrentPowerSource = this.externalPower;
            }
            else if (this.CurrentPowerSource == this.externalPower)
            {
                this.CurrentPowerSource = this.primaryInternalBattery;
            }

            // Raised on every battery report, not only when the source changes, so listeners see
            // refreshed levels even when the active source stays the same.
            this.OnCurrentPowerSourceChanged(this.sensor, new PowerSourceEventArgs(this.CurrentPowerSource));
        }

        /// <summary>
        /// Converts the MSM external power state to the ExternalPowerState enum.
        /// </summary>
        /// <param name="externalPowerState">State of the external power.</param>
        /// <returns>Returns a ExternalPowerState enumeration value</returns>
        private static ExternalPowerState GetExternalPowerState(Ac externalPowerState)
        {
            // Only Online counts as available; any other value that is not Offline still makes
            // external power the active source, with its state set to Unavailable.
            switch (externalPowerState)
            {
                case Ac.Online:
                    return ExternalPowerState.Connected;
                default:
                    return ExternalPowerState.Unknown;
            }
        }

        /// <summary>
        /// Converts the MSM power source state to the BrasatecPower enum.
        /// </summary>
        /// <param name="flag">The power source state as a tuple flag.</param>
        /// <returns>Returns a PowerSourceState enumeration value</returns>
        private static BatteryState GetPowerSourceState(Flag flag)
        {
            if (flag == Flag.Low)
            {
                return BatteryState.Low;
            }

            if (flag == Flag.Critical)
            {
                return BatteryState.Critical;
            }

            // NoBattery never reaches this method from the update handler, since those paths skip
            // it, but the mapping covers it anyway.
            if ((flag == Flag.NoBattery) || (flag == Flag.UnknownBatteryFlag))
            {
                return BatteryState.Unknown;
            }

            // Charging maps to Available here; the charging detail itself is kept separately in
            // ChargingState.
            if ((flag == Flag.High) || (flag == Flag.Charging))
            {
                return BatteryState.Ok;
            }

            // Any other flag, including combinations not listed above, reports Unknown rather than
            // guessing a level.
            return BatteryState.Unknown;
        }

        /// <summary>
        /// Gets the cached power source instances of the requested type
        /// </summary>
        /// <typeparam name="TPowerSource">The type of the returned power object.</typeparam>
        /// <returns>
        /// The cached power source instances of the requested type contained in an enumerable object
        /// </returns>
        public override IEnumerable<TPowerSource> GetPowerSources<TPowerSource>()
        {
            // The as cast yields null for any source that is not a TPowerSource, so callers get
            // three items every time and must skip nulls.
            yield return this.primaryInternalBattery as TPowerSource;
            yield return this.backupInternalBattery as TPowerSource;
            yield return this.externalPower as TPowerSource;
        }

        /// <summary>
        /// Clean this instance.
        /// </summary>
        public void Clean()
        {
            // Detaches the handler attached in the constructor, so the instrument stops calling
            // into this instance once it is cleaned.
            this.xnpInstrument.BatteryUpdated -= this.XnpInstrument_BatteryUpdated;
        }
    }
}
