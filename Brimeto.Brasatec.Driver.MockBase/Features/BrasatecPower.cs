/*
 * Simulates a supply of two internal batteries and a charger, driven only by the simulator's
 * instrument timer ticks. Each tick lowers the current battery by one. When A is empty the supply
 * moves to B, and when B is empty it moves to the charger. On the charger both batteries rise by
 * one per tick until A reaches 100, and then A is used again. Every tick raises
 * CurrentPowerSourceChanged with the sensor as sender, even when the source stays the same.
 */
using System.Collections.Generic;

using Brimeto.Brasatec.DriverCommon.Interfaces.Power;
using Brimeto.Brasatec.Interfaces.Power;

namespace Brimeto.Brasatec.Driver.MockBase.Features
{
  public class BrasatecPower : BrasatecPowerBase
  {
    #region Private Field Members

    readonly InternalBattery _internalA = new SimulatedBattery("Internal A");
    readonly InternalBattery _internalB = new SimulatedBattery("Internal B");
    readonly ExternalPower _charger = new ExternalPower("Charger", ExternalPowerState.Connected);
    readonly MockSensorBase _sensor;
    /// <summary>
    /// Starts false, so no external source is listed until battery B has run empty.
    /// </summary>
    bool _chargerConnected;

    #endregion

    #region Constructors

    public BrasatecPower(MockSensorBase sensor)
    {
      this._sensor = sensor;
      _sensor.Simulator.InstrumentTimerTicks += SimOnInstrumentTimerTicks;
      CurrentPowerSource = _internalA;
    }

    #endregion

    public override IEnumerable<TPowerSource> GetPowerSources<TPowerSource>()
    {
      // The comparison is exact, so asking for any other type, even a related interface, yields
      // nothing; casting through object lets the concrete fields be returned as the generic type.
      if (typeof (TPowerSource) == typeof (IInternalBattery))
      {
        yield return (TPowerSource) (object) _internalA;
        yield return (TPowerSource) (object) _internalB;
      }

      if (typeof (TPowerSource) == typeof (IExternalPower) && _chargerConnected)
        yield return (TPowerSource) (object) _charger;
    }

    #region Event handlers

    private void SimOnInstrumentTimerTicks(object sender, System.EventArgs simEventArgs)
    {
      var external = CurrentPowerSource as ExternalPower;
      if (external != null)
      {
        _internalA.Level++;
        _internalB.Level++;
        // Only A is checked; both batteries reach 0 before charging starts and then rise together,
        // so B reaches 100 on the same tick.
        if (_internalA.Level == 100)
        {
          _internalA.ChargingState = BatteryChargingState.Discharging;
          _internalB.ChargingState = BatteryChargingState.Discharging;
          // The same tick goes on to the discharge branch below, which lowers A from 100 to 99 and
          // raises a second event.
          CurrentPowerSource = _internalA;
          _chargerConnected = false;
          OnCurrentPowerSourceChanged(_sensor, new PowerSourceEventArgs(CurrentPowerSource));
        }
        else OnCurrentPowerSourceChanged(_sensor, new PowerSourceEventArgs(CurrentPowerSource));
      }
      var inBattery = CurrentPowerSource as InternalBattery;
      if (inBattery == null) return;
      // A tick that finds the battery at 0 only switches source and lowers nothing.
      if (inBattery.Level == 0)
      {
        if (inBattery == _internalA)
        {
          CurrentPowerSource = _internalB;
          OnCurrentPowerSourceChanged(_sensor, new PowerSourceEventArgs(CurrentPowerSource));
        }
        else
        {
          CurrentPowerSource = _charger;
          _internalA.ChargingState = BatteryChargingState.Charging;
          _internalB.ChargingState = BatteryChargingState.Charging;
          _chargerConnected = true;
          OnCurrentPowerSourceChanged(_sensor, new PowerSourceEventArgs(CurrentPowerSource));
        }
      }
      else
      {
        inBattery.Level--;
        OnCurrentPowerSourceChanged(_sensor, new PowerSourceEventArgs(CurrentPowerSource));
      }
    }

    #endregion

    #region Nested Types

    class SimulatedBattery : InternalBattery
    {
      #region Constructors

      public SimulatedBattery(string name)
        : base(name, 100, BatteryChargingState.Discharging, BatteryState.Normal)
      {
      }

      #endregion

      #region Overrides of BatteryPowerSource

      protected override BatteryState GetStateInternal()
      {
        // The loop body returns on its first pass, so it acts as a check for Level below 5: 3
        // gives TooLow, 12 gives Low and 20 gives Normal.
        for (var i = Level; i < 5; i++) return BatteryState.TooLow;
        return Level < 20 ? BatteryState.Low : BatteryState.Normal;
      }

      #endregion
    }

    #endregion
  }
}
