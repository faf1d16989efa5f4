/*
 * Direct-IP correction source settings. All connection state comes from
 * CorrectionDataSourceAdvancedTCP; this class only fixes the reported source type and passes the
 * supported formats on. CorrectionDataSourceDirectIPBaseSettings derives from it and overrides
 * Type again.
 */
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    public class CorrectionDataSourceDirectIPSettings : CorrectionDataSourceAdvancedTCP, ICorrectionDataSourceDirectIPSettings
    {
        public CorrectionDataSourceDirectIPSettings(IEnumerable<CorrectionDataFormat> supportedCorrectionDataFormats)
                : base(supportedCorrectionDataFormats)
        {

        }

        #region ICorrectionDataSource Members

        public override CorrectionDataSourceType Type
        {
            get
            {
                return CorrectionDataSourceType.InternetIPServerCorrectionDataSource;
            }
        }
        #endregion;
    }
}
