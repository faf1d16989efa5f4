/*
 * Controls the instrument's tilt compensator through a native proxy, and throws
 * NotConnectedException from every call unless the CachingSensor is Connected. The constructor
 * checks the connection before it resolves the compensator proxy from the interface proxy, so
 * construction fails while disconnected. Enable and disable hold a shared lock around both the
 * check and the proxy call, while the enabled query takes no lock.
 */
using System;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon.Interfaces.Tilt;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{
    class TiltCompensator : BrasatecTiltCompensatorBase
    {
        private readonly CachingSensor m_proxySensor;
        private readonly IBrasatecTiltCompensatorProxy m_proxy;
        /// <summary>
        /// Only EnableCompensator and DisableCompensator take this lock, so the two setters cannot
        /// interleave; IsCompensatorEnabled reads without it.
        /// </summary>
        private readonly Object m_lock = new Object();

        public TiltCompensator(CachingSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            m_proxySensor = proxySensor;

            if (!(m_proxySensor.ConnectionState == ConnectionState.Connected))
                throw new NotConnectedException();

            // This is reached only after the connection check, so a disconnected sensor never
            // triggers the proxy lookup.
            m_proxy = IBrasatecTiltCompensatorProxy.getBrasatecTiltCompensator(interfaceProxy);
        }


        public override bool IsCompensatorEnabled
        {
            get
            {
                if (!(m_proxySensor.ConnectionState == ConnectionState.Connected))
                    throw new NotConnectedException();

                return m_proxy.getEnabled();
            }
        }

        public override void EnableCompensator()
        {
            lock (m_lock)
            {
                if (!(m_proxySensor.ConnectionState == ConnectionState.Connected))
                    throw new NotConnectedException();

                m_proxy.setEnabled(true);
            }
        }

        public override void DisableCompensator()
        {
            lock (m_lock)
            {
                if (!(m_proxySensor.ConnectionState == ConnectionState.Connected))
                    throw new NotConnectedException();

                m_proxy.setEnabled(false);
            }
        }
    }
}
