/*
 * Settings for correction data fed in from an external source; the only thing added is the
 * reported source type. The constructor is protected, so although the class is not abstract, it
 * can be created only through a derived class.
 */
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    public class CorrectionDataSourceExternalCorrectionDataSettings : CorrectionDataSourceAdvancedBase, ICorrectionDataSourceExternalCorrectionDataSettings
    {
        protected CorrectionDataSourceExternalCorrectionDataSettings(IEnumerable<CorrectionDataFormat> supportedCorrectionDataFormats)
                : base(supportedCorrectionDataFormats)
        {
        }

        #region ICorrectionDataSource Members

        public override CorrectionDataSourceType Type
        {
            get
            {
                return CorrectionDataSourceType.ExternalCorrectionDataSource;
            }
        }
        #endregion;
    }
}
