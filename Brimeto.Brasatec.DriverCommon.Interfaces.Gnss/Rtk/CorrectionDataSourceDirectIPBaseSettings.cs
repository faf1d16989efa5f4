/*
 * Direct-IP settings for a base station. It adds coordinates, name, code and station index to the
 * TCP connection settings inherited through CorrectionDataSourceDirectIPSettings, and reports its
 * own source type.
 */
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    public class CorrectionDataSourceDirectIPBaseSettings : CorrectionDataSourceDirectIPSettings, ICorrectionDataSourceDirectIPBaseSettings
    {
        private Coordinates _coordinates;

        /// <summary>
        /// Lets callers set the coordinates at construction; the single-argument constructor leaves
        /// them at their default until the Coordinates setter is used.
        /// </summary>
        public CorrectionDataSourceDirectIPBaseSettings(IEnumerable<CorrectionDataFormat> correctionDataFormats, Coordinates coordinates)
                : base(correctionDataFormats)
        {
            _coordinates = coordinates;
        }

        public CorrectionDataSourceDirectIPBaseSettings(IEnumerable<CorrectionDataFormat> correctionDataFormats)
                : base(correctionDataFormats)
        {
        }

        /// <summary>
        /// Backed by an explicit field so that the constructor can set it; reads and writes add no
        /// other logic.
        /// </summary>
        public virtual Coordinates Coordinates
        {
            get
            {
                return _coordinates;
            }
            set
            {
                _coordinates = value;
            }
        }

        public virtual string Name { get; set; }

        public virtual string Code { get; set; }

        public virtual short StationIndex { get; set; }

        #region ICorrectionDataSource Members

        public override CorrectionDataSourceType Type
        {
            get
            {
                return CorrectionDataSourceType.InternetIPServerBaseStationCorrectionDataSource;
            }
        }
        #endregion;
    }
}
