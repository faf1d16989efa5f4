using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    /// <summary>
    /// Default implementation of an <see cref="ILinkParameterInternalRadioSettings"/>.
    /// </summary>
    public class LinkParameterInternalRadioSettings : LinkParameterRadioSettings, ILinkParameterInternalRadioSettings
    {
        /// <summary>
        /// Method to invoke to perform a radio scan.
        /// </summary>
        private readonly Func<IEnumerable<IRadioChannel>> _radioScanDelegate;

        /// <summary>
        /// Initializes a new instance of the <see cref="LinkParameterInternalRadioSettings"/> class.
        /// </summary>
        /// <param name="radioScanDelegate">The radio scan method.</param>
        public LinkParameterInternalRadioSettings(Func<IEnumerable<IRadioChannel>> radioScanDelegate)
        {
            // Save the delegate
            _radioScanDelegate = radioScanDelegate;
        }

        /// <summary>
        /// Gets the link parameter type.
        /// </summary>
        /// <value>The type.</value>
        public override LinkParameterType Type => LinkParameterType.RADIO;

        /// <summary>
        /// Scans for channels.
        /// </summary>
        /// <returns>The channels found by the scan delegate.</returns>
        public override IEnumerable<IRadioChannel> ScanForChannels()
        {
            // Invokes the radio scan delegate
            return _radioScanDelegate();
        }
    }
}
