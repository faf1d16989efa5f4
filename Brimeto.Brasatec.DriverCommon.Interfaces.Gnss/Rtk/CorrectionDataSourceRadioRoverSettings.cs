/*
 * Rover-side radio settings: Type reports RadioRover, and the index of the base station to use is
 * stored, starting at 0 until set.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    using System.Collections.Generic;
    using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

    public class CorrectionDataSourceRadioRoverSettings : CorrectionDataSourceRadioSettings, ICorrectionDataSourceRadioRoverSettings
    {
        private short baseStationIndex;

        public CorrectionDataSourceRadioRoverSettings(IEnumerable<CorrectionDataFormat> correctionDataFormats)
            : base(correctionDataFormats)
        {
        }

        public override CorrectionDataSourceType Type
        {
            get
            {
                return CorrectionDataSourceType.RadioRover;
            }
        }

        /// <summary>
        /// Stored as given, with no range check, so any short value, negative ones included, is
        /// kept.
        /// </summary>
        public virtual short BaseStationIndex
        {
            get
            {
                return baseStationIndex;
            }

            set
            {
                baseStationIndex = value;
            }
        }
    }
}
