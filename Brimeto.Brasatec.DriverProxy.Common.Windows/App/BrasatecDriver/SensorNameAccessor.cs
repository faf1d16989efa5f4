/*
 * Reads and writes the sensor's name through the native sensor-name proxy, which is obtained from
 * the interface proxy at construction. Building the accessor needs no connection, but both the get
 * and the set throw NotConnectedException unless the sensor is connected.
 */
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon.Interfaces;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace App.BrasatecDriver
{
  internal class SensorNameAccessor : BrasatecSensorNameBase
  {
    private readonly ProxySensor m_ProxySensor;
    private readonly IBrasatecSensorNameProxy m_BrasatecSensorNameProxy;

    public SensorNameAccessor(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
    {
      m_ProxySensor = proxySensor;
      m_BrasatecSensorNameProxy = IBrasatecSensorNameProxy.getBrasatecSensorName(interfaceProxy);
    }

    public override string GetSensorName()
    {
      if(m_ProxySensor.ConnectionState != ConnectionState.Connected)
        throw new NotConnectedException();

      return m_BrasatecSensorNameProxy.getName();
    }

    public override void SetSensorName(string sensorName)
    {
      if (m_ProxySensor.ConnectionState != ConnectionState.Connected)
        throw new NotConnectedException();

      m_BrasatecSensorNameProxy.setName(sensorName);
    }
  }
}
