/*
 * NTRIP settings that also carry a Coordinates position and report NTripWithVRSPosition as Type;
 * everything else is inherited from the plain NTRIP settings.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    using System;
    using System.Collections.Generic;
    using Brimeto.Brasatec.Interfaces.Gnss;
    using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

    public class CorrectionDataSourceNTRIPWithVRSPositionSettings : CorrectionDataSourceNTRIPSettings, ICorrectionDataSourceNTRIPWithVRSPositionSettings
    {
        private Coordinates coordinates;

        public CorrectionDataSourceNTRIPWithVRSPositionSettings(IEnumerable<CorrectionDataFormat> supportedCorrectionDataFormats, Coordinates coordinates)
            : base(supportedCorrectionDataFormats)
        {
            // The constructor's position and the Coordinates property share this one field, so a
            // later set replaces the value given here, and reads always return the latest
            // assignment.
            this.coordinates = coordinates;
        }

        public override CorrectionDataSourceType Type
        {
            get
            {
                return CorrectionDataSourceType.NTripWithVRSPosition;
            }
        }

        public virtual Coordinates Coordinates
        {
            get
            {
                return coordinates;
            }

            set
            {
                coordinates = value;
            }
        }
    }
}
