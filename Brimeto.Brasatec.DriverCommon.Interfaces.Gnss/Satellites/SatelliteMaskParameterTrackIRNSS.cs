/*
 * Mask parameter whose Type is fixed as TrackIRNSS. It carries one settable TrackIRNSS flag that
 * starts false and can be overridden in subclasses.
 */
using System;
using Brimeto.Brasatec.Interfaces.Gnss.Satellites;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites
{
    public class SatelliteMaskParameterTrackIRNSS : ISatelliteMaskParameterTrackIRNSS
	{
		#region ISatelliteMaskParameterTrackIRNSS Members

        public SatelliteMaskParameterType Type
        {
            get { return SatelliteMaskParameterType.TrackIRNSS; }
        }

        public virtual bool TrackIRNSS { get; set; }

		#endregion

	}
}
