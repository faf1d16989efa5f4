/*
 * Reads, writes and lists the check-ID mode of a multi-track target by converting between the
 * public mode enum and the proxy mode enum through a private two-entry mapping table. Every access
 * fetches the multi-track view of the wrapped proxy object again. The public side and the proxy
 * side therefore only need to agree on the pairs in that table.
 */
using global::System;
using global::System.Text;
using global::System.Runtime.InteropServices;
using global::System.Collections;
using global::System.Collections.Generic;
using global::System.Linq;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Subscriptions;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

namespace TotalStationCalibration
{
  internal class MultiTrackTarget : PrismIdTarget, Brimeto.Brasatec.Interfaces.TotalStation.Targets.IBrimetoMultiTrackTarget, Brimeto.Brasatec.Interfaces.TotalStation.Targets.IPrismIdTarget, Brimeto.Brasatec.Interfaces.TotalStation.Targets.IPrismAdvancedTarget
  {
    protected internal MultiTrackTarget(Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ITargetProxy proxyObject, Brimeto.Brasatec.Interfaces.TotalStation.Targets.TargetType targetType)
      : base(proxyObject, targetType)
    {
    }

    /// <summary>
    /// Gets or Sets the Check ID mode of the associated with this Brimeto MultiTrack Passive Target.
    /// </summary>
    public BrimetoMultiTrackCheckIdMode CheckIdMode
    {
      // The device's proxy value is converted back to the public enum, so a mode the device
      // reports must have a pair in CheckIdModeMap.
      get { return MappingTable<CheckIdModeMap, BrimetoMultiTrackCheckIdMode, BrimetoMultiTrackCheckIdModeProxy>.Map.MapValueToKey(ITargetProxy.getBrimetoMultiTrackTarget(ProxyObject).getCheckIdMode()); }

      set { ITargetProxy.getBrimetoMultiTrackTarget(ProxyObject).setCheckIdMode(MappingTable<CheckIdModeMap, BrimetoMultiTrackCheckIdMode, BrimetoMultiTrackCheckIdModeProxy>.Map.MapKeyToValue(value)); }
    }
    /// <summary>
    /// Returns a list of supported Check ID mode of the associated with this Brimeto MultiTrack Passive Target.
    /// </summary>
    public IEnumerable<BrimetoMultiTrackCheckIdMode> ListSupportedCheckIdModes()
    {
      // The supported-mode vector is fetched once, when this method is called.
      BrimetoMultiTrackCheckIdModeVector checkIds = ITargetProxy.getBrimetoMultiTrackTarget(ProxyObject).listSupportedCheckIdModes();
      // Select is lazy, so each mode is converted only when the caller enumerates the result, and
      // enumerating it again repeats the conversions.
      return checkIds.Select(supportedCheckIdMode =>
        MappingTable<CheckIdModeMap, BrimetoMultiTrackCheckIdMode, BrimetoMultiTrackCheckIdModeProxy>.Map.MapValueToKey(supportedCheckIdMode));
    }

    /// <summary>
    /// Holds the only pairs the getter, setter and list can translate: Active and SemiActive. A new
    /// mode in either enum needs a pair here.
    /// </summary>
    private class CheckIdModeMap : MappingTable<CheckIdModeMap, BrimetoMultiTrackCheckIdMode, BrimetoMultiTrackCheckIdModeProxy>
    {
      protected override void Fill()
      {
        Add(BrimetoMultiTrackCheckIdMode.Active, BrimetoMultiTrackCheckIdModeProxy.TMTCIM_Active);
        Add(BrimetoMultiTrackCheckIdMode.SemiActive, BrimetoMultiTrackCheckIdModeProxy.TMTCIM_SemiActive);
      }
    }
  }
}
