using System;
using System.IO;
using System.Reflection;
using App.BrasatecDriver;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;
using Xunit;

namespace CsTests.CarpoDrivers
{
    /// <summary>
    /// The proxy bridge's tables between the managed contract and the native driver layer's values
    /// (042), on managed input only.
    /// </summary>
    public class ProxyMappingTests
    {
        [Fact]
        public void ConnectionStates_MapBothWays_AndALostConnectionReadsAsLinkDown()
        {
            var map = MappingTable<ConnectionStateMappingTable, ConnectionState, ConnectionStateProxy>.Map;

            Assert.Equal(ConnectionStateProxy.CS_CONNECTED, map.MapKeyToValue(ConnectionState.Connected));
            Assert.Equal(ConnectionState.Disconnected, map.ToConnectionState(ConnectionStateProxy.CS_DISCONNECTED));
            Assert.Equal(ConnectionState.LinkDown, map.ToConnectionState(ConnectionStateProxy.CS_CONNECTIONLOST));
        }

        [Fact]
        public void CalibrationParameterTypes_MapBothWays()
        {
            var map = MappingTable<CalibrationParameterMap, CalibrationParameterType, CalibrationParameterTypeProxy>.Map;

            Assert.Equal(CalibrationParameterTypeProxy.CPT_IgnoreWarning, map.MapKeyToValue(CalibrationParameterType.IgnoreWarning));
            Assert.Equal(CalibrationParameterType.IgnoreWarning, map.MapValueToKey(CalibrationParameterTypeProxy.CPT_IgnoreWarning));
        }

        [Fact]
        public void ReadOnlySurveyLogSession_ReportsTheCheckSessionItIsOpenedFor()
        {
            // 043 as the program's bin holds it; GnssSurveyLog opens this session for a Check survey.
            string dll = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "bin", "Brimeto.Brasatec.DriverProxy.Gnss.Windows.dll");
            Type type = Assembly.LoadFrom(dll).GetType("App.Gnss.ReadOnlySurveyLogSession", true);
            var session = (ISurveyLogSession)Activator.CreateInstance(type, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public, null, new object[] { null, null, null }, null);

            Assert.Equal(SurveyLogSessionType.Check, session.SurveyLogSessionType);
        }
    }
}
