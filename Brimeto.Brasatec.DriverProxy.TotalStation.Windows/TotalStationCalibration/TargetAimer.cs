/*
 * Sets and reads target-aiming parameters on a connected total station through a target-aiming
 * proxy obtained at construction. Public parameter objects are translated to proxy parameters by
 * type, and enum values go through two private mapping tables. Setting a value fetches the
 * device's current proxy parameter, changes one field and writes it back. Reading a value fills a
 * fresh object from CreateParameter with the device's value. A lock around get and set keeps these
 * steps from interleaving across threads.
 */
using global::System;
using global::System.Collections.Generic;
using global::System.Linq;
using global::System.Text;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.Interfaces.TotalStation.TargetAiming;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.TargetAiming;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.DriverCommon;

namespace TotalStationCalibration
{
  internal class TargetAimer : BrasatecTargetAimingBase
  {
    private readonly CachingSensor _proxySensor;
    private readonly IBrasatecTargetAimingProxy _targetAimingProxy;
    /// <summary>
    /// Serializes SetTargetAimingParameter and GetTargetAimingParameter. Without it, two
    /// fetch-change-write sequences on the same proxy parameter could overwrite each other.
    /// </summary>
    private readonly object _aimingSyncObject = new object();

    public TargetAimer(CachingSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
    {
      _proxySensor = proxySensor;

      if (_proxySensor.ConnectionState != ConnectionState.Connected)
        throw new NotConnectedException();
      // The aiming proxy is only obtained after the connection check passes.
      _targetAimingProxy = IBrasatecTargetAimingProxy.getTargetAiming(interfaceProxy);
    }

    /// <summary>
    /// Because this is an iterator, the connection check runs when enumeration starts, not when the
    /// method is called.
    /// </summary>
    public override IEnumerable<TargetAimingParameterType> ListSupportedParameterTypes()
    {
      if (_proxySensor.ConnectionState != ConnectionState.Connected)
        throw new NotConnectedException();

      var parameterTypes = _targetAimingProxy.listSupportedParameterTypes();
      foreach (var parameterType in parameterTypes)
        yield return MappingTable<ParameterTypeMap, TargetAimingParameterType, TargetAimingParameterTypeProxy>.Map.MapValueToKey(parameterType);
    }

    /// <summary>
    /// Returns a new object for each supported type. GetTargetAimingParameter uses these objects as
    /// containers and replaces their value with the one read from the device.
    /// </summary>
    public override ITargetAimingParameter CreateParameter(TargetAimingParameterType parameterType)
    {
      switch (parameterType)
      {
        case TargetAimingParameterType.LostTargetFollowTime:
          return new TargetAimingParameterLostTargetFollowTime(0.0, 10.0);

        case TargetAimingParameterType.KnobSpeed:
          return new TargetAimingParameterKnobSpeed(KnobSpeedMode.Normal);

        default:
          // Any type other than the two handled above, including values added to the enum later,
          // ends here.
          throw new ArgumentException("Unsupported parameter type. Use ListSupportedParameterTypes to see which are supported");
      }
    }

    public override void SetTargetAimingParameter(ITargetAimingParameter parameter)
    {
      lock (_aimingSyncObject)
      {
        if (_proxySensor.ConnectionState != ConnectionState.Connected)
          throw new NotConnectedException();

        if (parameter == null)
          throw new ArgumentNullException("parameter");

        // The proxy parameter is read from the device first, so the write-back sends a complete
        // parameter object in which only the follow time changed.
        if (parameter is ITargetAimingParameterLostTargetFollowTime)
        {
          var lostParameter = parameter as ITargetAimingParameterLostTargetFollowTime;
          var proxyLostParameter = ITargetAimingParameterProxy.getTargetAimingParameterLostTargetFollowTime(_targetAimingProxy.getTargetAimingParameter(TargetAimingParameterTypeProxy.TAPT_LostTargetFollowTime));
          proxyLostParameter.setLostTargetFollowTime(lostParameter.LostTargetFollowTime);
          _targetAimingProxy.setTargetAimingParameter(proxyLostParameter);
        }
        else if (parameter is ITargetAimingParameterKnobSpeed)
        {
          var knobParameter = parameter as ITargetAimingParameterKnobSpeed;

          var proxyKnobParameter = ITargetAimingParameterProxy.getTargetAimingParameterKnobSpeed(_targetAimingProxy.getTargetAimingParameter(TargetAimingParameterTypeProxy.TAPT_KnobSpeed));
          // The public knob speed is converted to the proxy enum through KnobSpeedModeMap before
          // it is written.
          proxyKnobParameter.setKnobSpeedMode(MappingTable<KnobSpeedModeMap, KnobSpeedMode, KnobSpeedModeProxy>.Map.MapKeyToValue(knobParameter.KnobSpeed));
          _targetAimingProxy.setTargetAimingParameter(proxyKnobParameter);
        }
        else
          throw new ArgumentException("Invalid TargetAiming.", "parameter");
      }
    }

    public override ITargetAimingParameter GetTargetAimingParameter(TargetAimingParameterType parameter)
    {
      lock (_aimingSyncObject)
      {
        if (_proxySensor.ConnectionState != ConnectionState.Connected)
          throw new NotConnectedException();

        // Mirrors the set path. Each branch casts the result of CreateParameter to the matching
        // interface, which holds because CreateParameter returns that type for this value.
        if (parameter == TargetAimingParameterType.LostTargetFollowTime)
        {
          var lostParameter = (ITargetAimingParameterLostTargetFollowTime)CreateParameter(parameter);
          var T_proxyLostParameter = _targetAimingProxy.getTargetAimingParameter(TargetAimingParameterTypeProxy.TAPT_LostTargetFollowTime);
          var proxyLostParameter = ITargetAimingParameterProxy.getTargetAimingParameterLostTargetFollowTime(T_proxyLostParameter);
          lostParameter.LostTargetFollowTime = proxyLostParameter.getLostTargetFollowTime();
          return lostParameter;
        }
        else if (TargetAimingParameterType.KnobSpeed == parameter)
        {
          ITargetAimingParameterKnobSpeed knobParameter = (ITargetAimingParameterKnobSpeed)CreateParameter(parameter);
          var T_proxyKnobParameter = _targetAimingProxy.getTargetAimingParameter(TargetAimingParameterTypeProxy.TAPT_KnobSpeed);
          var proxyKnobParameter = ITargetAimingParameterProxy.getTargetAimingParameterKnobSpeed(T_proxyKnobParameter);
          // The device's mode is mapped back to the public enum, so it needs a pair in
          // KnobSpeedModeMap.
          knobParameter.KnobSpeed = MappingTable<KnobSpeedModeMap, KnobSpeedMode, KnobSpeedModeProxy>.Map.MapValueToKey(proxyKnobParameter.getKnobSpeedMode());
          return knobParameter;
        }
        else
          throw new ArgumentException("Unsupported parameter type. Use ListSupportedParameterTypes to see which are supported.");
      }
    }

    /// <summary>
    /// Used only when listing supported types. The get and set paths name the proxy parameter types
    /// directly.
    /// </summary>
    private class ParameterTypeMap : MappingTable<ParameterTypeMap, TargetAimingParameterType, TargetAimingParameterTypeProxy>
    {
      protected override void Fill()
      {
        Add(TargetAimingParameterType.LostTargetFollowTime, TargetAimingParameterTypeProxy.TAPT_LostTargetFollowTime);
        Add(TargetAimingParameterType.KnobSpeed, TargetAimingParameterTypeProxy.TAPT_KnobSpeed);
      }
    }
    /// <summary>
    /// Used in both directions: key to value when setting and value to key when reading.
    /// </summary>
    private class KnobSpeedModeMap : MappingTable<KnobSpeedModeMap, KnobSpeedMode, KnobSpeedModeProxy>
    {
      protected override void Fill()
      {
        Add(KnobSpeedMode.Normal, KnobSpeedModeProxy.KSM_Normal);
        Add(KnobSpeedMode.ConstantSpeed, KnobSpeedModeProxy.KSM_ConstantSpeed);
      }
    }
  }
}
