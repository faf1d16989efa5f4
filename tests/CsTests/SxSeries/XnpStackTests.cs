using System;
using System.IO;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.XnpInternal;
using Brimeto.Core.XnpProtocol;
using Brimeto.Types;
using Brimeto.Xnp.Wrapper.Reflection;
using Xunit;

namespace CsTests.SxSeries
{
    public class XnpStackTests
    {
        // SetSyncTime: enum (1 byte), TSyncTime value type (two TU32), TU32; then a TArray<TU16>.
        [Fact]
        public void RequestAndArrayRoundTrip()
        {
            var request = new SetSyncTime_Request(SyncMode.Capture, new TSyncTime(0x89ABCDEF, 0x01D23456), 2500);
            var array = new TArray<TU16>(new TU16[] { 7, 65535 });
            var stream = new MemoryStream();
            var writer = new BinaryWriter(stream);
            request.ToBinaryStream(writer);
            array.ToBinaryStream(writer);
            writer.Flush();
            // 1 + 4 + 4 + 4 bytes of the request, 4 (count) + 2 * 2 of the array
            Assert.Equal(21, stream.Length);
            Assert.Equal(new byte[] { 2, 0xEF, 0xCD, 0xAB, 0x89 }, stream.ToArray().Take(5).ToArray());

            stream.Position = 0;
            var reader = new BinaryReader(stream);
            var parsed = SetSyncTime_Request.UnPack(reader);
            Globals.UnPack(reader, out TArray<TU16> parsedArray);
            Assert.Equal(SyncMode.Capture, parsed.SyncMode);
            Assert.Equal(0x89ABCDEFu, (uint)parsed.Time.Low);
            Assert.Equal(0x01D23456u, (uint)parsed.Time.High);
            Assert.Equal(2500u, (uint)parsed.CaptureTimeout);
            Assert.True(parsed.ParsedOk);
            Assert.Equal(new ushort[] { 7, 65535 }, parsedArray.Select(v => (ushort)v).ToArray());
        }

        [Fact]
        public void DiscoveryFindsMessagesByAttribute()
        {
            DeviceSetupHelper.Load(typeof(SetSyncTime_Request).Assembly);
            var probe = new SetSyncTime_Request();
            uint key = FunctionMap.GetKey(probe.Func_InterfaceId, probe.Func_Id);
            Assert.IsType<SetSyncTime_Request>(DeviceSetupHelper.RequestFunctions[key]);
            Assert.Contains(DeviceSetupHelper.ValueTypes, v => v is TSyncTime);
        }

        // The SX driver's record 6974 (two TD64 arrays), taken from the driver DLL as the program
        // loads it from lib\brasatec\Drivers.
        [Fact]
        public void TrackArrayPairParsedFromStreamIsOk()
        {
            string testFolder = Path.GetDirectoryName(typeof(XnpStackTests).Assembly.Location);
            string driver = Path.Combine(testFolder, "..", "..", "..", "..", "bin", "lib", "brasatec", "Drivers", "Brimeto.Brasatec.Driver.XNPSharp.SXSeries.Windows.dll");
            Type recordType = System.Reflection.Assembly.LoadFrom(Path.GetFullPath(driver)).GetType("DeviceMessages.TrackArrayPair", true);
            var stream = new MemoryStream();
            var writer = new BinaryWriter(stream);
            new TArray<TD64>(new TD64[] { 1.5, -2.25 }).ToBinaryStream(writer);
            new TArray<TD64>(new TD64[] { 3.0 }).ToBinaryStream(writer);
            writer.Flush();
            stream.Position = 0;

            object record = Activator.CreateInstance(recordType, true);
            recordType.GetMethod("ParseBinaryStream", new[] { typeof(BinaryReader), typeof(int) }).Invoke(record, new object[] { new BinaryReader(stream), 1 });

            Assert.Equal(stream.Length, stream.Position);
            Assert.True((bool)recordType.GetProperty("ParsedOk").GetValue(record));
        }
    }
}
