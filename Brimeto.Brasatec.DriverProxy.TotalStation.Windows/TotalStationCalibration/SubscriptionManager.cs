/*
 * Builds the subscription handler for a total station on top of the shared subscription base. It
 * uses a type map that extends the base mapping with one instrument subscription type.
 */
using global::System;
using global::System.Collections.Generic;
using global::System.Diagnostics;
using global::System.Linq;
using global::System.Text;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Connection;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Subscriptions;
using Brimeto.Brasatec.Interfaces.TotalStation.Subscriptions;
using Subscriptions = Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Subscriptions;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{
  internal class SubscriptionManager : Subscriptions.BrasatecSubscriptions
  {
    private readonly CachingSensor _proxySensor;

    /// <summary>
    /// The base constructor runs before this body, so the base is already set up with the sensor by
    /// the time a disconnected sensor makes this throw NotConnectedException.
    /// </summary>
    public SubscriptionManager(CachingSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
      : base(proxySensor, interfaceProxy, InstrumentSubscriptionTypeMap.Instance)
    {
      _proxySensor = proxySensor;

      if (_proxySensor.ConnectionState != ConnectionState.Connected)
        throw new NotConnectedException();
    }

    private class InstrumentSubscriptionTypeMap : Subscriptions.BrasatecSubscriptions.SubscriptionTypeMap
    {
      /// <summary>
      /// A single shared map instance is handed to every SubscriptionManager through the base
      /// constructor.
      /// </summary>
      public static readonly Subscriptions.BrasatecSubscriptions.SubscriptionTypeMap Instance = new InstrumentSubscriptionTypeMap();

      protected override void Fill()
      {
        // Calling base.Fill first keeps the common subscription types, and the instrument type is
        // added on top of them.
        base.Fill();
        Add(Brimeto.Brasatec.Interfaces.TotalStation.Subscriptions.SubscriptionTypeTs.Instrument, SubscriptionTypeProxy.ST_Instrument);
      }
    }
  }
}
