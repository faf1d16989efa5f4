// Example: a caller's part of 027's correction data relay. It creates the SDK's mock GNSS sensor
// through the DriverManager, prepares the relay for the server and port on its command line, starts
// an RTK survey on the external-correction link and prints what reached the receiver.
// Start: mono bin/CorrectionRelay.exe <server> <port>
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Components.Controller;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverManagement;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

static class CorrectionRelay
{
    static void Main(string[] args)
    {
        var manager = new DriverManager(new IsvDetails("IXRITRA NorbeTia", "YOUR-ISV-APP-ID"));
        var driverAssembly = Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "lib", "brasatec", "Drivers", "Brimeto.Brasatec.Driver.MockGnss.Windows.dll"));
        using (var sensor = manager.CreateDriver(manager.RegisterDriverAssembly(driverAssembly).First()).CreateSensor())
        {
            sensor.Connect(new ConnectionSettings(ConnectionType.Mock));
            var survey = sensor.GetInterface<IBrasatecRtkSurvey>();
            var link = (ILinkParameterExternalCorrectionDataSettings)survey.CreateLinkParameter(LinkParameterType.ExternalCorrectionData);
            CorrectionDataClientManager.Instance.PrepareCorrectionDataClient(survey, link, args[0], int.Parse(args[1]));

            uint total = 0;
            survey.DataReceived += (s, e) => { total += e.ReceivedBytes; Console.WriteLine("relayed {0} bytes", e.ReceivedBytes); };
            // The mock offers no correction source of its own for this link; a rover source names the base.
            survey.StartSurvey(new SurveySettings(link, survey.CreateCorrectionDataSource(CorrectionDataSourceType.RadioRover)));
            Console.WriteLine("{0} bytes of correction data reached the receiver while the survey started", total);
            survey.EndSurvey();
        }
    }
}
