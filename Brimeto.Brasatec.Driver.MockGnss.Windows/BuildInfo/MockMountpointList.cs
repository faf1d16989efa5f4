using System.Collections.Generic;

namespace BuildInfo
{
  /// <summary>
  /// Source table of the simulated caster: one row per mount point, the mount point name first,
  /// then identifier, format, format details, carrier, navigation systems, network, country,
  /// latitude, longitude, NMEA required, solution, generator, compression, authentication, fee,
  /// bit rate and the reference frame.
  /// </summary>
  internal static class MockMountpointList
  {
    public static IEnumerable<string[]> MountPointLists(string datum)
    {
      yield return new[] { "MOCK_MSM", "Mock", "RTCM 3.2", "1004(1),1012(1),1077(1),1087(1)", "2", "GPS+GLO+GAL+BDS", "Mock", "DEU", "50.00", "8.00", "1", "1", "Mock", "none", "B", "N", "9600", datum };
      yield return new[] { "MOCK_CMRX", "Mock", "CMRx", "CMRx(1)", "2", "GPS+GLO+GAL+BDS", "Mock", "DEU", "50.00", "8.00", "1", "1", "Mock", "none", "B", "N", "9600", datum };
      yield return new[] { "MOCK_RTX", "Mock", "RTX", "RTX(1)", "2", "GPS+GLO+GAL+BDS", "Mock", "DEU", "50.00", "8.00", "0", "0", "Mock", "none", "B", "N", "2400", datum };
    }
  }
}
