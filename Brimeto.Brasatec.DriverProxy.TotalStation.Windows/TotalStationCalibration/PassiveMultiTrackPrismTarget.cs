/*
 * Identifies a passive multi-track prism while taking all its behaviour from PrismAdvancedTarget.
 */
using global::System;
using global::System.Text;
using global::System.Runtime.InteropServices;
using global::System.Collections;
using global::System.Collections.Generic;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Subscriptions;

namespace TotalStationCalibration
{
  internal class PassiveMultiTrackPrismTarget : PrismAdvancedTarget, Brimeto.Brasatec.Interfaces.TotalStation.Targets.IBrimetoMultiTrackPassiveTarget, Brimeto.Brasatec.Interfaces.TotalStation.Targets.IPrismAdvancedTarget
  {
    /// <summary>
    /// Because this constructor is protected internal, only derived classes or code in the same
    /// assembly can create this target. It forwards both arguments to the base unchanged.
    /// </summary>
    protected internal PassiveMultiTrackPrismTarget(Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ITargetProxy proxyObject, Brimeto.Brasatec.Interfaces.TotalStation.Targets.TargetType targetType)
      : base(proxyObject, targetType)
    {
    }
  }
}
