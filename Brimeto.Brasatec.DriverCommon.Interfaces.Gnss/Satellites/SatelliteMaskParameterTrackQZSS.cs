/*
 * Mask parameter whose Type is fixed as TrackQZSS. It carries one settable TrackQZSS flag that
 * starts false and can be overridden in subclasses.
 */
using System;
using Brimeto.Brasatec.Interfaces.Gnss.Satellites;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites
{
    public class SatelliteMaskParameterTrackQZSS : ISatelliteMaskParameterTrackQZSS
	{
		#region ISatelliteMaskParameterTrackQZSS Members

        public SatelliteMaskParameterType Type
        {
            get { return SatelliteMaskParameterType.TrackQZSS; }
        }

        public virtual bool TrackQZSS { get; set; }

		#endregion

	}
}
