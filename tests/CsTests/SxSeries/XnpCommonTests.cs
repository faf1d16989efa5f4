using System;
using System.IO;
using System.Linq;
using System.Reflection;
using Brimeto.Brasatec.Driver.XNPCommon;
using Brimeto.Brasatec.Driver.XNPCommon.Implementation;
using Brimeto.Brasatec.DriverCommon.Interfaces.Power;
using Brimeto.Core.Battery;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.Supervisor;
using Brimeto.Core.SupervisorManagement;
using Brimeto.Types;
using Brimeto.Xnp.Wrapper;
using Xunit;

namespace CsTests.SxSeries
{
    public class XnpCommonTests
    {
        // A Connection of the SX driver (from bin/lib/brasatec/Drivers, as SxDriverTests loads it);
        // the XnpClient stand-in answers every send with NotConnected.
        private static Connection CreateConnection()
        {
            string drivers = Path.Combine(Path.GetDirectoryName(typeof(XnpCommonTests).Assembly.Location), "..", "..", "..", "..", "bin", "lib", "brasatec", "Drivers");
            Assembly assembly = Assembly.LoadFrom(Path.GetFullPath(Path.Combine(drivers, "Brimeto.Brasatec.Driver.XNPSharp.SXSeries.Windows.dll")));
            Type driverType = assembly.GetTypes().Single(t => t.IsSubclassOf(typeof(DriverBase)));
            var driver = (DriverBase)Activator.CreateInstance(driverType, BindingFlags.NonPublic | BindingFlags.Instance, null, new object[] { null }, null);
            return new Connection(assembly, driver);
        }

        private static MemoryStream Write(ICalrivoTypeSerialize message)
        {
            var stream = new MemoryStream();
            var writer = new BinaryWriter(stream);
            message.ToBinaryStream(writer);
            writer.Flush();
            stream.Position = 0;
            return stream;
        }

        // The answers the connect reads (capabilities, PIN state) are parsed into their fields, and
        // the device info request the state change sends carries its fields.
        [Fact]
        public void SupervisorAnswersParseAndRequestsWrite()
        {
            var capabilities = new GetCapabilitiesV2_Response(new TArray<CapabilityListV2>(), new TArray<CapabilityV2>(new[] { new CapabilityV2() }));
            Globals.UnPack(new BinaryReader(Write(capabilities)), out GetCapabilitiesV2_Response parsedCapabilities);
            Assert.Single(parsedCapabilities.ActualCapabilities);

            Globals.UnPack(new BinaryReader(Write(new GetPinPukStatus_Response(PinPukStatus.PinLocked, 2))), out GetPinPukStatus_Response pin);
            Assert.Equal(PinPukStatus.PinLocked, pin.Status);
            Assert.Equal(2, (byte)pin.TriesRemaining);

            Assert.Equal(7, Write(new GetDeviceInfo_Request(1, 2, 3)).Length);
        }

        // A command whose request fails leaves no handler behind on the device handler.
        [Fact]
        public void FailedCommandUnsubscribesItsHandlers()
        {
            Connection connection = CreateConnection();
            var client = (XnpClientHandlerUser)typeof(Connection).GetField("xnpClient", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(connection);
            var handler = (DeviceHandlerBase)client.SupervisorHandler;
            Assert.ThrowsAny<Exception>(() => connection.SendRequestAndWaitForEvent(new GetDeviceState_Request(1), handler, 100, out Brimeto.Core.SupervisorDiagnostic.EndCommand_Event _));
            Assert.Null(typeof(DeviceHandlerBase).GetField("_fiEvent", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(handler));
        }

        // A battery report with the AC line offline after one with it online moves the current
        // power source off the external power.
        [Fact]
        public void UnpluggedChargerIsNoLongerThePowerSource()
        {
            var instrument = new Instrument(CreateConnection());
            var power = new BrasatecPower(instrument, null);
            MethodInfo report = typeof(WelvotroInstrument).GetMethod("ConnectionOnBatteryUpdated", BindingFlags.NonPublic | BindingFlags.Instance);
            report.Invoke(instrument, new object[] { null, new BatteryStatusUpdateEventArgs(new BatteryStatus { AcLine = Ac.Online, BatteryFlag = Flag.NoBattery, BackupBatteryFlag = Flag.NoBattery }) });
            Assert.IsType<ExternalPower>(power.CurrentPowerSource);
            report.Invoke(instrument, new object[] { null, new BatteryStatusUpdateEventArgs(new BatteryStatus { AcLine = Ac.Offline, BatteryFlag = Flag.NoBattery, BackupBatteryFlag = Flag.NoBattery }) });
            Assert.IsNotType<ExternalPower>(power.CurrentPowerSource);
        }

        // The stored laser focus offsets that the SX driver asks the instrument for are read from
        // its answer (face 1, then face 2).
        [Fact]
        public void LaserFocusOffsetsParseFromTheAnswer()
        {
            string drivers = Path.Combine(Path.GetDirectoryName(typeof(XnpCommonTests).Assembly.Location), "..", "..", "..", "..", "bin", "lib", "brasatec", "Drivers");
            Type responseType = Assembly.LoadFrom(Path.GetFullPath(Path.Combine(drivers, "Brimeto.Brasatec.Driver.XNPSharp.SXSeries.Windows.dll"))).GetType("DeviceMessages.GetUserLaserFocusCalibrationResponse", true);
            var answer = (ICalrivoTypeSerialize)Activator.CreateInstance(responseType, (TD64)0.25, (TD64)(-0.125));
            var parsed = (ICalrivoTypeSerialize)Activator.CreateInstance(responseType);
            parsed.ParseBinaryStream(new BinaryReader(Write(answer)), 16);
            Assert.Equal(0.25, (double)(TD64)responseType.GetProperty("Face1Offset").GetValue(parsed));
            Assert.Equal(-0.125, (double)(TD64)responseType.GetProperty("Face2Offset").GetValue(parsed));
            Assert.True(parsed.ParsedOk);
        }

        private class Instrument : WelvotroInstrument
        {
            public Instrument(Connection connection) : base(connection) { }
        }
    }
}
