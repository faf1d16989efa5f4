using System;

namespace Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput
{
    /// <summary>
    /// A receiver port that NMEA output can go to. The static fields are typed keys: the type
    /// argument is the settings interface of that port.
    /// </summary>
    public class NmeaDevicePort
    {
        public static readonly NmeaDevicePort<INmeaSerialOutputSettings> SerialOne = new NmeaDevicePort<INmeaSerialOutputSettings>("SerialOne");
        public static readonly NmeaDevicePort<INmeaSerialOutputSettings> SerialTwo = new NmeaDevicePort<INmeaSerialOutputSettings>("SerialTwo");
        public static readonly NmeaDevicePort<INmeaBluetoothOutputSettings> BluetoothOne = new NmeaDevicePort<INmeaBluetoothOutputSettings>("BluetoothOne");
        public static readonly NmeaDevicePort<INmeaBluetoothOutputSettings> BluetoothTwo = new NmeaDevicePort<INmeaBluetoothOutputSettings>("BluetoothTwo");
        public static readonly NmeaDevicePort<INmeaBluetoothOutputSettings> BluetoothThree = new NmeaDevicePort<INmeaBluetoothOutputSettings>("BluetoothThree");

        protected NmeaDevicePort(string name)
        {
            Name = name;
        }

        public string Name { get; private set; }

        public override string ToString()
        {
            return Name;
        }
    }

    /// <summary>An NMEA port bound to the interface of its settings.</summary>
    public class NmeaDevicePort<TNmeaOutputSettings> : NmeaDevicePort where TNmeaOutputSettings : INmeaOutputSettings
    {
        public NmeaDevicePort(string name) : base(name)
        {
        }
    }

    /// <summary>Raised with one NMEA output of the receiver.</summary>
    public class NmeaOutputEventArgs : EventArgs
    {
        public NmeaOutputEventArgs(string output)
        {
            Output = output;
        }

        public string Output { get; private set; }
    }

    public enum OutputRate
    {
        Off,
        TwentyHz,
        TenHz,
        FiveHz,
        TwoHz,
        OneHz,
        TwoSeconds,
        FiveSeconds,
        TenSeconds,
        FifteenSeconds,
        ThirtySeconds,
        SixtySeconds,
        FiveMinutes,
        TenMinutes,
    }

    /// <summary>The sentences and rates of NMEA output on one port.</summary>
    public interface INmeaOutputSettings
    {
        NmeaDevicePort DevicePort { get; set; }
        OutputRate GGAOutputRate { get; set; }
        OutputRate GSTOutputRate { get; set; }
        OutputRate GSVOutputRate { get; set; }
        OutputRate RMCOutputRate { get; set; }
        OutputRate GGKOutputRate { get; set; }
        OutputRate VTGOutputRate { get; set; }
        OutputRate ZDAOutputRate { get; set; }
        OutputRate GLLOutputRate { get; set; }
        OutputRate GNSOutputRate { get; set; }
        OutputRate GSAOutputRate { get; set; }
    }

    public interface INmeaSerialOutputSettings : INmeaOutputSettings
    {
        int Baudrate { get; set; }
        Parity Parity { get; set; }
    }

    public interface INmeaBluetoothOutputSettings : INmeaOutputSettings
    {
    }
}
