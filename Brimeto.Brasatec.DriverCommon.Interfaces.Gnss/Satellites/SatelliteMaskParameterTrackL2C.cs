/*
 * Mask parameter whose Type is fixed as TrackL2C. It carries one settable TrackL2C flag that
 * starts false and can be overridden in subclasses.
 */
using System;
using Brimeto.Brasatec.Interfaces.Gnss.Satellites;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites
{
    public class SatelliteMaskParameterTrackL2C : ISatelliteMaskParameterTrackL2C
	{
		#region ISatelliteMaskParameterTrackL2C Members

        public SatelliteMaskParameterType Type
        {
            get { return SatelliteMaskParameterType.TrackL2C; }
        }

        public virtual bool TrackL2C { get; set; }

		#endregion

	}
}
