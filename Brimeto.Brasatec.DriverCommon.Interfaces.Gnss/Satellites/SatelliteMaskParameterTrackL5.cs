/*
 * Mask parameter whose Type is fixed as TrackL5. It carries one settable TrackL5 flag that starts
 * false and can be overridden in subclasses.
 */
using System;
using Brimeto.Brasatec.Interfaces.Gnss.Satellites;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites
{
    public class SatelliteMaskParameterTrackL5 : ISatelliteMaskParameterTrackL5
    {
        #region ISatelliteMaskParameterTrackL5 Members

        public SatelliteMaskParameterType Type
        {
            get { return SatelliteMaskParameterType.TrackL5; }
        }
        public virtual bool TrackL5 { get; set; }

        #endregion

    }
}
