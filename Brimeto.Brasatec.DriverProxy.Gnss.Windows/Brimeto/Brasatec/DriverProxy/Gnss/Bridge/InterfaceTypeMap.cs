/*
 * Extends the common interface-type table with GNSS interface kinds, pairing each
 * InterfaceTypeGnss value listed in Fill with its native proxy identifier. A single shared
 * instance is exposed through Map.
 */
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Bridge
{
  public class InterfaceTypeMap : Brimeto.Brasatec.DriverProxy.Common.Bridge.InterfaceTypeMap
  {
    /// <summary>
    /// Static readonly, so all callers share one table, created when the class is first used.
    /// </summary>
    public static readonly InterfaceTypeMap Map = new InterfaceTypeMap();

    protected override void Fill()
    {
      // The base entries go in first, so this table answers the common interface types as well as
      // the GNSS ones added below.
      base.Fill();
      Add(InterfaceTypeGnss.Antenna, BrasatecInterfaceTypeProxy.SI_ANTENNA);
      Add(InterfaceTypeGnss.RadioConfigurationGnss, BrasatecInterfaceTypeProxy.SI_RADIO_CONFIGURATION);
      Add(InterfaceTypeGnss.DataLogSurvey, BrasatecInterfaceTypeProxy.SI_DATA_LOG_SURVEY);
      Add(InterfaceTypeGnss.ElectronicBubble, BrasatecInterfaceTypeProxy.SI_ELECTRONIC_BUBBLE);
      Add(InterfaceTypeGnss.InertialNavigation, BrasatecInterfaceTypeProxy.SI_INERTIAL_NAVIGATION);
      Add(InterfaceTypeGnss.Positioning, BrasatecInterfaceTypeProxy.SI_POSITIONING);
      Add(InterfaceTypeGnss.SessionInfo, BrasatecInterfaceTypeProxy.SI_SESSION_INFO);
      Add(InterfaceTypeGnss.RtxQuickStartBeta, BrasatecInterfaceTypeProxy.SI_RTX_QUICK_START);
      Add(InterfaceTypeGnss.RtkSurvey, BrasatecInterfaceTypeProxy.SI_RTK_SURVEY);
      Add(InterfaceTypeGnss.NmeaOutputBeta, BrasatecInterfaceTypeProxy.SI_NMEA_OUTPUT);
      Add(InterfaceTypeGnss.ReceiverFiles, BrasatecInterfaceTypeProxy.SI_RECEIVER_FILES);
      Add(InterfaceTypeGnss.Satellites, BrasatecInterfaceTypeProxy.SI_SATELLITES);
      Add(InterfaceTypeGnss.RtkInitialization, BrasatecInterfaceTypeProxy.SI_RTK_INITIALIZATION);
      Add(InterfaceTypeGnss.TiltedMeasurement, BrasatecInterfaceTypeProxy.SI_TILTED_MEASUREMENT);
      Add(InterfaceTypeGnss.OptionCode, BrasatecInterfaceTypeProxy.SI_OPTION_CODE);
    }
  }
}
