/*
 * Settings for an external GSM correction data source: Type always reports GsmExternal, and a
 * hang-up command string is added to the GSM base settings.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    using System.Collections.Generic;
    using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

    public class CorrectionDataSourceGSMExternalSettings : CorrectionDataSourceGSMBaseSettings, ICorrectionDataSourceGSMExternalSettings
    {
        public CorrectionDataSourceGSMExternalSettings(IEnumerable<CorrectionDataFormat> supportedCorrectionDataFormats)
            : base(supportedCorrectionDataFormats)
        {
        }

        public override CorrectionDataSourceType Type
        {
            get
            {
                return CorrectionDataSourceType.GsmExternal;
            }
        }

        /// <summary>
        /// Stored exactly as given, with no check, and null until a caller assigns it.
        /// </summary>
        public virtual string HangUpCommand { get; set; }
    }
}
