/*
 * Abstract shared base for the Bluetooth base and rover settings; it adds no members and only
 * forwards the supported correction formats to CorrectionDataSourceAdvancedBase.
 */
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    public abstract class CorrectionDataSourceBluetoothSettings : CorrectionDataSourceAdvancedBase, ICorrectionDataSourceBluetoothSettings
    {
        protected CorrectionDataSourceBluetoothSettings(IEnumerable<CorrectionDataFormat> correctionDataFormats)
                : base(correctionDataFormats)
        {
        }
    }
}
