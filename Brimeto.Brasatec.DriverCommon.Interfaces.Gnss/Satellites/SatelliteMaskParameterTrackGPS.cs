/*
 * Mask parameter whose Type is fixed as TrackGPS. It carries one settable TrackGPS flag that
 * starts false and can be overridden in subclasses.
 */
using System;
using Brimeto.Brasatec.Interfaces.Gnss.Satellites;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites
{
    public class SatelliteMaskParameterTrackGPS : ISatelliteMaskParameterTrackGPS
	{
		#region ISatelliteMaskParameterTrackGPS Members

        public SatelliteMaskParameterType Type
        {
            get { return SatelliteMaskParameterType.TrackGPS; }
        }

        public virtual bool TrackGPS { get; set; }

		#endregion

    }
}
