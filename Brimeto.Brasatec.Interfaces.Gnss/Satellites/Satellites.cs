using System;
using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.Gnss.Satellites
{
    /// <summary>The mask parameters that decide which satellites a receiver tracks.</summary>
    public class SatelliteMask
    {
        public SatelliteMask(IEnumerable<ISatelliteMaskParameter> parameters)
        {
            Parameters = parameters;
        }

        public IEnumerable<ISatelliteMaskParameter> Parameters { get; private set; }
    }

    /// <summary>Raised with the satellites of a new epoch.</summary>
    public class SatelliteUpdateEventArgs : EventArgs
    {
        public SatelliteUpdateEventArgs(ISatelliteContainer satelliteContainer)
        {
            SatelliteContainer = satelliteContainer;
        }

        public ISatelliteContainer SatelliteContainer { get; private set; }
    }

    /// <summary>Satellite systems; the second spellings are the same systems.</summary>
    public enum SatelliteType
    {
        Gps,
        GPS = Gps,
        Glonass,
        GLONASS = Glonass,
        Galileo,
        Beidou,
        BeiDou = Beidou,
        Qzss,
        QZSS = Qzss,
        Sbas,
        SBAS = Sbas,
        IRNSS,
        Omnistar,
        OmniSTAR = Omnistar,
    }

    /// <summary>Kinds of satellite mask parameter; the second spellings are the same kinds.</summary>
    public enum SatelliteMaskParameterType
    {
        MinElevation,
        minElevation = MinElevation,
        ElevationMask = MinElevation,
        TrackGPS,
        TrackGlonass,
        TrackGLONASS = TrackGlonass,
        TrackGalileo,
        trackGalileo = TrackGalileo,
        TrackBeiDou,
        trackBeiDou = TrackBeiDou,
        TrackQZSS,
        TrackSBAS,
        TrackIRNSS,
        TrackL2C,
        TrackL5,
    }
}
