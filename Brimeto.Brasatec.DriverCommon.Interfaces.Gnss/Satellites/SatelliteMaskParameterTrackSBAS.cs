/*
 * Mask parameter whose Type is fixed as TrackSBAS. It carries one settable TrackSBAS flag that
 * starts false and can be overridden in subclasses.
 */
using System;
using Brimeto.Brasatec.Interfaces.Gnss.Satellites;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites
{
    public class SatelliteMaskParameterTrackSBAS : ISatelliteMaskParameterTrackSBAS
	{
		#region ISatelliteMaskParameterTrackSBAS Members

        public SatelliteMaskParameterType Type
        {
            get { return SatelliteMaskParameterType.TrackSBAS; }
        }

        public virtual bool TrackSBAS { get; set; }

		#endregion

	}
}
