/*
 * Mask parameter whose Type is fixed as TrackGlonass. It carries one settable TrackGlonass flag
 * that starts false and can be overridden in subclasses.
 */
using System;
using Brimeto.Brasatec.Interfaces.Gnss.Satellites;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites
{
    public class SatelliteMaskParameterTrackGlonass : ISatelliteMaskParameterTrackGlonass
	{
		#region ISatelliteMaskParameterTrackGlonass Members

        public SatelliteMaskParameterType Type
        {
            get { return SatelliteMaskParameterType.TrackGlonass; }
        }

        public virtual bool TrackGlonass { get; set; }
		#endregion

	}
}
