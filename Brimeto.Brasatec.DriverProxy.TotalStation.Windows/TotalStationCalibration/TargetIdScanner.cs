/*
 * Reads a target ID from the instrument through a scanning proxy obtained at construction. Unlike
 * the aimer and subscription classes, it checks the connection only when a scan is requested.
 */
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{
  internal class TargetIdScanner : BrasatecTargetIdScanningBase
  {
    private readonly ProxySensor _proxySensor;
    private readonly IBrasatecTargetIdScanningProxy _targetIdScanningProxy;

    public TargetIdScanner(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
    {
      _proxySensor = proxySensor;
      _targetIdScanningProxy = IBrasatecTargetIdScanningProxy.getTargetIdScanning(interfaceProxy);
    }

    /// <summary>
    /// Throws NotConnectedException when disconnected. Otherwise it returns the proxy's integer
    /// result unchanged.
    /// </summary>
    public override int ScanTargetId()
    {
      if (_proxySensor.ConnectionState != ConnectionState.Connected)
        throw new NotConnectedException();

      return _targetIdScanningProxy.scanTargetId();
    }
  }
}
