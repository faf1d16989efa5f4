namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.NMEA
{
    using Brimeto.Brasatec.Interfaces;
    using Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput;

    /// <summary>
    /// One settings type serves the Bluetooth, serial and generic NMEA output interfaces, so a
    /// driver can return it for any port kind and callers cast to the interface they need.
    /// </summary>
    public class OutputSettings : INmeaBluetoothOutputSettings, INmeaOutputSettings, INmeaSerialOutputSettings
    {
        /// <summary>
        /// The constructor only sets the port; every message rate stays at the default value of
        /// OutputRate and Baudrate stays zero until a caller assigns them.
        /// </summary>
        private NmeaDevicePort port;
        private OutputRate gga;
        private OutputRate gst;
        private OutputRate gsv;
        private OutputRate rmc;
        private OutputRate ggk;
        private OutputRate vtg;
        private OutputRate zda;
        private OutputRate gll;
        private OutputRate gns;
        private OutputRate gsa;

        /// <summary>
        /// The port is stored without a null check, so a null port is only rejected later where a
        /// driver checks it, as IsSupported does.
        /// </summary>
        public OutputSettings(NmeaDevicePort port)
        {
            this.port = port;
        }

        /// <summary>
        /// Device port which will produce Nmea messages.
        /// </summary>
        public virtual NmeaDevicePort DevicePort
        {
            get { return this.port; }
            set { this.port = value; }
        }

        /// <summary>
        /// Position data
        /// </summary>
        public virtual OutputRate GGAOutputRate
        {
            get { return this.gga; }
            set { this.gga = value; }
        }

        /// <summary>
        /// Noise characteristics
        /// </summary>
        public virtual OutputRate GSTOutputRate
        {
            get { return this.gst; }
            set { this.gst = value; }
        }

        /// <summary>
        /// Number of satellites in view
        /// </summary>
        public virtual OutputRate GSVOutputRate
        {
            get { return this.gsv; }
            set { this.gsv = value; }
        }

        /// <summary>
        /// Minimum recommended data
        /// </summary>
        public virtual OutputRate RMCOutputRate
        {
            get { return this.rmc; }
            set { this.rmc = value; }
        }

        /// <summary>
        /// Position data
        /// </summary>
        public virtual OutputRate GGKOutputRate
        {
            get { return this.ggk; }
            set { this.ggk = value; }
        }

        /// <summary>
        /// Course over ground
        /// </summary>
        public virtual OutputRate VTGOutputRate
        {
            get { return this.vtg; }
            set { this.vtg = value; }
        }

        /// <summary>
        /// UTC time and date
        /// </summary>
        public virtual OutputRate ZDAOutputRate
        {
            get { return this.zda; }
            set { this.zda = value; }
        }

        /// <summary>
        /// Position data
        /// </summary>
        public virtual OutputRate GLLOutputRate
        {
            get { return this.gll; }
            set { this.gll = value; }
        }

        /// <summary>
        /// Fix data
        /// </summary>
        public virtual OutputRate GNSOutputRate
        {
            get { return this.gns; }
            set { this.gns = value; }
        }

        /// <summary>
        /// Dilution of precision
        /// </summary>
        public virtual OutputRate GSAOutputRate
        {
            get { return this.gsa; }
            set { this.gsa = value; }
        }

        /// <summary>
        /// Serial devices only; the value is stored as given, with no range check, and zero is left
        /// for the driver to interpret.
        /// </summary>
        public virtual int Baudrate { get; set; }

        /// <summary>
        /// Serial devices only. Serial parity.
        /// </summary>
        public virtual Parity Parity { get; set; }
    }
}
