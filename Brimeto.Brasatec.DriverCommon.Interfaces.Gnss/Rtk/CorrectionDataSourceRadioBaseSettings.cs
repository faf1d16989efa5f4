/*
 * Settings for a radio base station: a position, name, code and station index are held as plain
 * values with no validation, and Type reports RadioBase.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    using System.Collections.Generic;
    using Brimeto.Brasatec.Interfaces.Gnss;
    using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

    public class CorrectionDataSourceRadioBaseSettings : CorrectionDataSourceRadioSettings, ICorrectionDataSourceRadioBaseSettings
    {
        /// <summary>
        /// The constructor only forwards the formats to the base, so until set these stay at their
        /// defaults: null for the reference types and 0 for the index.
        /// </summary>
        private Coordinates coordinates;
        private string name;
        private string code;
        private short frequencyIndex;

        public CorrectionDataSourceRadioBaseSettings(IEnumerable<CorrectionDataFormat> correctionDataFormats)
            : base(correctionDataFormats)
        {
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

        public virtual string Name
        {
            get
            {
                return name;
            }

            set
            {
                name = value;
            }
        }

        public virtual string Code
        {
            get
            {
                return code;
            }

            set
            {
                code = value;
            }
        }

        /// <summary>
        /// StationIndex reads and writes the frequencyIndex field, so the two names hold the same
        /// value. Any short is accepted, negatives included.
        /// </summary>
        public virtual short StationIndex
        {
            get
            {
                return frequencyIndex;
            }

            set
            {
                frequencyIndex = value;
            }
        }

        /// <summary>
        /// RadioBase separates this from the rover settings, which share the same radio parent.
        /// </summary>
        public override CorrectionDataSourceType Type
        {
            get
            {
                return CorrectionDataSourceType.RadioBase;
            }
        }
    }
}
