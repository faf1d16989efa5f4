/*
 * Base for correction data sources. It keeps the sequence of supported correction formats passed
 * in at construction, and a current data format that starts as the first entry of that sequence.
 * Subclasses supply only the source type, and may override the DataFormat property.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    public abstract class CorrectionDataSourceAdvancedBase : ICorrectionDataSourceAdvanced
    {
        private readonly IEnumerable<CorrectionDataFormat> _listSupportedCorrectionDataFormats;
        private CorrectionDataFormat _dataFormat;

        protected CorrectionDataSourceAdvancedBase( IEnumerable<CorrectionDataFormat> supportedCorrectionDataFormats )
        {
            _listSupportedCorrectionDataFormats = supportedCorrectionDataFormats;
             
            // For a null or empty sequence, _dataFormat keeps the enum's default value.
            // ListSupportedCorrectionDataFormats then returns that sequence exactly as passed,
            // null included.
            if (_listSupportedCorrectionDataFormats != null && _listSupportedCorrectionDataFormats.Any())
            {
                _dataFormat = _listSupportedCorrectionDataFormats.ElementAt(0);
            }
        }

        public abstract CorrectionDataSourceType Type { get; }
        public IEnumerable<CorrectionDataFormat> ListSupportedCorrectionDataFormats()
        {
            return _listSupportedCorrectionDataFormats;
        }

        public virtual CorrectionDataFormat DataFormat
        {
            get { return _dataFormat; }
            set { _dataFormat = value; }
        }
    }
}
