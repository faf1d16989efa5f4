using System;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using Brimeto.Brasatec.Components.Controller;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;
using Xunit;

namespace CsTests.MockDrivers
{
    public class CorrectionRelayTests
    {
        [Fact]
        public void RelaysTheServersBytesIntoTheSurveysExternalCorrectionLink()
        {
            var server = new TcpListener(IPAddress.Loopback, 0);
            server.Start();
            // More than the relay's 1024-byte buffer, so it passes them on in several reads.
            var correction = new byte[3000];
            new Random(7).NextBytes(correction);
            var connection = server.AcceptTcpClientAsync().ContinueWith(t =>
            {
                t.Result.GetStream().Write(correction, 0, correction.Length);
                return t.Result;
            });
            using (var sensor = MockTotalStationTests.ConnectMockSensor("Brimeto.Brasatec.Driver.MockGnss.Windows.dll"))
            {
                var survey = sensor.GetInterface<IBrasatecRtkSurvey>();
                var link = (ILinkParameterExternalCorrectionDataSettings)survey.CreateLinkParameter(LinkParameterType.ExternalCorrectionData);
                CorrectionDataClientManager.Instance.PrepareCorrectionDataClient(survey, link, "127.0.0.1", ((IPEndPoint)server.LocalEndpoint).Port);
                long received = 0;
                survey.DataReceived += (s, e) => Interlocked.Add(ref received, e.ReceivedBytes);

                // The relay connects when the survey starts collecting base data and passes on
                // what the server sends while it does.
                survey.StartSurvey(new SurveySettings(link, survey.CreateCorrectionDataSource(CorrectionDataSourceType.RadioRover)));
                Assert.Equal(correction.Length, Interlocked.Read(ref received));
                survey.EndSurvey();

                // A byte after the start ends the relay's read loop (it passes data on only while
                // base data is collected).
                if (connection.Wait(1000))
                {
                    connection.Result.GetStream().WriteByte(0);
                    connection.Result.Close();
                }
            }
            server.Stop();
        }
    }
}
