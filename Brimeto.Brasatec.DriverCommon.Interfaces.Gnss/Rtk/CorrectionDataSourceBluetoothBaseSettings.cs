/*
 * Settings for a base station that sends correction data over Bluetooth. It adds coordinates,
 * name, code and station index to the format list handled by the shared Bluetooth base. The
 * properties are unchecked virtual auto-properties, so null strings and default coordinates pass
 * through.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    public class CorrectionDataSourceBluetoothBaseSettings : CorrectionDataSourceBluetoothSettings, ICorrectionDataSourceBluetoothBaseSettings
    {
        public CorrectionDataSourceBluetoothBaseSettings(IEnumerable<CorrectionDataFormat> supportedCorrectionDataFormats)
                : base(supportedCorrectionDataFormats)
        {
        }

        public virtual Coordinates Coordinates { get; set; }

        public virtual string Name { get; set; }

        public virtual string Code { get; set; }

        public virtual short StationIndex { get; set; }

        #region ICorrectionDataSource Members

        /// <summary>
        /// The value is fixed for this class; the rover counterpart reports a different source
        /// type.
        /// </summary>
        public override CorrectionDataSourceType Type
        {
            get
            {
                return CorrectionDataSourceType.InternetBluetoothBaseStationCorrectionDataSource;
            }
        }
        #endregion;
    }
}
