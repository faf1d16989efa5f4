/*
 * Settings for a PPP correction service, reduced to a settable service name and a fixed source
 * type. Unlike most sources here, it takes no correction-format list and has no base class.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    public class CorrectionDataSourcePPPServiceSettings : ICorrectionDataSourcePPPServiceSettings
    {
        #region ICorrectionDataSource Members

        public CorrectionDataSourceType Type
        {
            get
            {
                return CorrectionDataSourceType.PPPServiceSource;
            }
        }
        #endregion

        #region ICorrectionDataSourcePPPServiceSettings Members

        public virtual string Name { get; set; }

        #endregion

    }
}
