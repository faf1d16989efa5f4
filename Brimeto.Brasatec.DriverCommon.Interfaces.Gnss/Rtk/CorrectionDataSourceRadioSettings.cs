/*
 * Abstract common parent of the radio base and rover settings; it only forwards the correction
 * formats to the advanced base, and each shown subclass overrides Type.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    using System.Collections.Generic;
    using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

    public abstract class CorrectionDataSourceRadioSettings : CorrectionDataSourceAdvancedBase, ICorrectionDataSourceRadioSettings
    {
        protected CorrectionDataSourceRadioSettings(IEnumerable<CorrectionDataFormat> correctionDataFormats)
            : base(correctionDataFormats)
        {
        }
    }
}
