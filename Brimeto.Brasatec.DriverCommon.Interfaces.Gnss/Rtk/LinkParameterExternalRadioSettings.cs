using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    /// <summary>
    /// Default implementation of an <see cref="ILinkParameterExternalRadioSettings"/>.
    /// </summary>
    public class LinkParameterExternalRadioSettings : LinkParameterRadioSettings, ILinkParameterExternalRadioSettings
    {
        /// <summary>
        /// Delegate to perform external radio scan
        /// </summary>
        private readonly Func<int, int, int, int, Parity, IEnumerable<IRadioChannel>> _radioScanDelegate;

        /// <summary>
        /// Backing field for <see cref="Port"/>
        /// </summary>
        private int _port;

        /// <summary>
        /// Backing field for <see cref="BaudRate"/>
        /// </summary>
        private int _baudRate;

        /// <summary>
        /// Backing field for <see cref="DataBits"/>
        /// </summary>
        private int _dataBits;

        /// <summary>
        /// Backing field for <see cref="StopBits"/>
        /// </summary>
        private int _stopBits;
        
        /// <summary>
        /// Backing field for <see cref="Parity"/>
        /// </summary>
        private Parity _parity;

        /// <summary>
        /// Gets the link parameter type.
        /// </summary>
        /// <value>The type.</value>
        public override LinkParameterType Type => LinkParameterType.RADIOEXTERNALSETTINGS;

        /// <summary>
        /// Gets or sets the radio port.
        /// </summary>
        /// <value>The port.</value>
        public virtual int Port
        {
            // Port and the four serial values below are read afresh on each ScanForChannels call,
            // so changes apply to the next scan without rebuilding the object.
            get => _port;
            set => _port = value;
        }

        /// <summary>
        /// Gets or sets the baud rate.
        /// </summary>
        /// <value>The baud rate.</value>
        public virtual int BaudRate
        {
            // BaudRate, DataBits and StopBits start at 0 and are never checked here; the scan
            // delegate gets whatever values are set.
            get => _baudRate;
            set => _baudRate = value;
        }

        /// <summary>
        /// Gets or sets the data bits.
        /// </summary>
        /// <value>The data bits.</value>
        public virtual int DataBits
        {
            get => _dataBits;
            set => _dataBits = value;
        }

        /// <summary>
        /// Gets or sets the stop bits.
        /// </summary>
        /// <value>The stop bits.</value>
        public virtual int StopBits
        {
            get => _stopBits;
            set => _stopBits = value;
        }

        /// <summary>
        /// Gets or sets the parity.
        /// </summary>
        /// <value>The parity.</value>
        public virtual Parity Parity
        {
            // Parity starts at the enum's default value until it is set.
            get => _parity;
            set => _parity = value;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="LinkParameterExternalRadioSettings"/> class.
        /// </summary>
        public LinkParameterExternalRadioSettings(Func<int, int, int, int, Parity, IEnumerable<IRadioChannel>> radioScanDelegate)
        {
            // Default port is 1
            _port = 1;

            // Save the delegate
            _radioScanDelegate = radioScanDelegate;
        }

        /// <summary>
        /// Scans for channels.
        /// </summary>
        /// <returns>The channels found by the scan delegate on the configured serial settings.</returns>
        public override IEnumerable<IRadioChannel> ScanForChannels()
        {
            // Invoke delegate
            return _radioScanDelegate(Port, BaudRate, DataBits, StopBits, Parity);
        }       
    }
}
