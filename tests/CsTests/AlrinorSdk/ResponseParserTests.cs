using System;
using System.Collections.Generic;
using System.Text;
using Alrinor.Sdk.Core.Services.Implementation;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;
using Alrinor.Sdk.Common.Public.Enums;
using Alrinor.Sdk.Core.Commands;
using Alrinor.Sdk.Core.Communication.Wifi;
using Xunit;

namespace CsTests.AlrinorSdk
{
    public class ResponseParserTests
    {
        private static ResponseService Parsers() =>
            global::Alrinor.Sdk.AlrinorSdk.CreateResponseService(new ErrorMessageDictionary(new Dictionary<string, string>()));

        private static BluetoothRawResponse Frame(params (string Key, byte[] Value)[] values)
        {
            var data = new Dictionary<string, byte[]>();
            foreach (var v in values)
                data.Add(v.Key, v.Value);
            return new BluetoothRawResponse(data);
        }

        [Fact]
        public void BluetoothDistanceIsGivenInTheUnitTheDeviceSends()
        {
            // 1.25 m with unit 19 (whole millimetres) reads 1250 mm, and the unit is remembered for
            // later frames without a unit.
            var context = new ResponseContext("D810");
            var frame = Frame(("DS_DISTANCE", BitConverter.GetBytes(1.25f)),
                              ("DS_DISTANCE_UNIT", BitConverter.GetBytes((short)LengthUnitEnum.Mm)));

            var response = Parsers().Parse(frame, context);

            var distance = Assert.IsType<DistanceBluetoothResponse>(response).Distance;
            Assert.Equal(1250.0, distance.ConvertedValue);
            Assert.Equal("1250 mm", distance.ToString());
            Assert.Equal(LengthUnitEnum.Mm, context.CurrentDistanceUnit);
        }

        [Fact]
        public void BluetoothInclinationInRadiansReadsInDegrees()
        {
            // A D510 sends 0.5 rad with unit 1 (degrees, +-180): 0.5 * 180 / pi = 28.6479 -> 28.65 deg.
            var frame = Frame(("DS_DISTANCE", BitConverter.GetBytes(1.25f)),
                              ("DS_INCLINATION", BitConverter.GetBytes(0.5f)),
                              ("DS_INCLINATION_UNIT", BitConverter.GetBytes((short)AngleUnitEnum.DegPm180)));

            var response = Parsers().Parse(frame, new ResponseContext("D510"));

            var measured = Assert.IsType<DistanceAndInclinationBluetoothResponse>(response);
            Assert.Equal(28.65, measured.Inclination.ConvertedValue);
            Assert.Equal("28.65 °", measured.Inclination.ToString());
            Assert.Equal(1.25, measured.Distance.ConvertedValue);
        }

        [Fact]
        public void WifiBatteryAnswerGivesVoltageAndLevel()
        {
            // Key 55 is the voltage, key 56 the level (4 = three quarters).
            var frame = new WifiRawResponse(Encoding.UTF8.GetBytes("55:3.7 56:4\r\n"));

            var response = Parsers().Parse(frame, new ResponseContext("S910"));

            var battery = Assert.IsType<BatteryStatusResponse>(response);
            Assert.Equal(3.7f, battery.BatteryVoltage);
            Assert.Equal(BatteryStatusEnum.ThreeQuarters, battery.BatteryStatus);
        }

        [Fact]
        public void WifiImageFollowUpIsDeliveredWithItsFirstPart()
        {
            // An image reply comes in two messages from one sender: the image text runs on into
            // the second one, and both reach the parser as one reply.
            var delivered = new List<WifiRawResponse>();
            var handler = new WifiMessageHandler((r, sender) => delivered.Add(r), (critical, e) => { });

            handler.NewMessage(new WifiMessage("192.168.4.1", Encoding.UTF8.GetBytes("31:1.25 204:#abc")));
            handler.NewMessage(new WifiMessage("192.168.4.1", Encoding.UTF8.GetBytes("def#\r\n")));

            var reply = Assert.Single(delivered);
            Assert.Equal("31:1.25 204:#abcdef#\r\n", Encoding.UTF8.GetString(reply.Data));
            var measured = Assert.IsType<MeasurementsWifiResponse>(Parsers().Parse(reply, new ResponseContext("S910")));
            Assert.Equal("abcdef", measured.Image);
        }
    }
}
