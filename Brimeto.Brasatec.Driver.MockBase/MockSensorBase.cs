/*
 * Simulates a connectable sensor on top of SensorBase, with a MockSimulatorBase supplying its busy
 * state. Connect moves the state from Disconnected through Connecting to Connected after a wait
 * that CancelConnect can cut short. Disconnect passes through Rebooting back to Disconnected once
 * the simulator is idle. The subclass's CreateInterfaces builds the interface list when the
 * connection completes, and disconnecting clears it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.Driver.MockBase
{
	public abstract class MockSensorBase : SensorBase
	{
		protected MockSensorBase(MockDriverBase driver, MockSimulatorBase simulator)
		{
			Driver = driver;
			Logger = null;
			Simulator = simulator;
		}

		~MockSensorBase()
		{
			Dispose(false);
		}

		private bool _connectCanceled;
		private readonly AutoResetEvent _connectCompletedEvent = new AutoResetEvent(false);
		protected override Logger Logger { get; }
		private readonly int _sensorNotBusyWaitTimeout = 1000;
		private readonly int _sensorNotRebootWaitTimeout = 100;

		/// <summary>
		/// Starts empty, so the list methods return nothing before the first connection.
		/// </summary>
		private IBrasatecInterface[] _Interfaces = new IBrasatecInterface[0];

        protected abstract IEnumerable<IBrasatecInterface> CreateInterfaces();
		protected override void OnConnected()
		{
			base.OnConnected();
			// Materialised once per connection, so queries do not re-run CreateInterfaces.
			_Interfaces = CreateInterfaces().ToArray();
		}

		protected override void OnDisconnecting()
		{
			base.OnDisconnecting();
			_Interfaces = new IBrasatecInterface[0];
		}

		public override T GetInterface<T>()
		{
			if (!IsSensorConnected)
			{
				throw new NotConnectedException();
			}
			// Returns the first interface assignable to T, or the type's default when none
			// matches.
			return _Interfaces.OfType<T>().FirstOrDefault();
		}
		public override IEnumerable<InterfaceType> ListSupportedInterfaceTypes()
		{
			return _Interfaces.Select(interf=>interf.InterfaceType);
		}
		public override IEnumerable<InterfaceType> ListLicensedInterfaceTypes()
		{
			return _Interfaces.Select(interf => interf.InterfaceType);
		}
		public bool IsSensorBusy => Simulator.IsBusy;

	    public bool IsSensorConnected => (ConnectionState == ConnectionState.Connected);

	    public void ThrowSensorErrors()
        {
            ThrowSensorErrors(false);
        }
	    
        /// <summary>
        /// Busy is checked first, so a busy sensor throws SensorBusyException unless ignoreBusy is
        /// true; a sensor that is not connected then throws NotConnectedException.
        /// </summary>
        public void ThrowSensorErrors(bool ignoreBusy)
		{
			if (IsSensorBusy)
			{
				if (ignoreBusy == false)
				{
					throw new SensorBusyException();
				}
			}

            if (!IsSensorConnected)
            {
                throw new NotConnectedException();
            }
		}

		public override IConnectionParameter CreateConnectionParameter(ConnectionParameterType connectionParameterType)
		{
            throw new ArgumentException("Unsupported connection parameter type.", "Connection parameter type");
		}
		
		public override IEnumerable<ConnectionType> ListSupportedConnectionTypes()
		{
			return new[] { ConnectionType.Ble };
		}

		public override IEnumerable<DisconnectMode> ListSupportedDisconnectModes()
		{
			// A one-element array holding the enum's default value.
			return new DisconnectMode[1];
		}

		public override IEnumerable<ConnectionParameterType> ListSupportedConnectionParameterTypes(ConnectionType connectionType)
		{
			return Enumerable.Empty<ConnectionParameterType>();
		}

		public override void Connect(ConnectionSettings connectionSettings)
		{
			if (connectionSettings == null)
			{
				throw new ArgumentNullException("Connection settings.");
			}
			// Cleared before the state checks, so a cancel from an earlier attempt does not abort
			// this one.
			_connectCanceled = false;
			if (ConnectionState == ConnectionState.Connected)
			{
				throw new AlreadyConnectedException("Already connected.");
			}

			// Any in-between state, such as Connecting or Rebooting, makes the call return without
			// effect.
			if (ConnectionState != ConnectionState.Disconnected)
			{
				return;
			}
			ConnectionState = ConnectionState.Connecting;
            // Blocks for up to 1000 ms as the simulated connect time; CancelConnect sets the event
            // to end the wait early.
            _connectCompletedEvent.WaitOne (_sensorNotBusyWaitTimeout, false);
			if (!_connectCanceled)
			{
			    ConnectionSettings = connectionSettings;
				ConnectionState = ConnectionState.Connected;
			}
			else
			{
				ConnectionState = ConnectionState.Disconnected;
				throw new OperationCanceledException("User canceled connection");
			}
		}

		public override void CancelConnect()
		{
			if (ConnectionState == ConnectionState.Disconnected)
			{
				throw new NotSupportedModeException("Sensor is not connected.");
			}
			// The flag is set before the event, so Connect sees it as soon as its wait ends.
			_connectCanceled = true;
            _connectCompletedEvent.Set ();
		}

		public override void Disconnect(DisconnectMode disconnectMode)
		{
			Disconnect();
		}

		public override void Disconnect()
		{
			// Throws if the sensor is busy or not connected, before any state change.
			ThrowSensorErrors();
			ConnectionState = ConnectionState.Rebooting;
			MockSimulatorBase.WaitTimeOut(_sensorNotRebootWaitTimeout);
			try
			{
				Simulator.WaitOnNoLongerBusy();
				ConnectionState = ConnectionState.Disconnected;
			}
			catch (InvalidOperationException)
			{
				// If waiting on the simulator throws InvalidOperationException, the sensor returns
				// to Connected.
				ConnectionState = ConnectionState.Connected;
			}
		}

		public new MockDriverBase Driver
		{
			// Hides the base property; the cast yields null if the base driver is not a
			// MockDriverBase.
			get { return base.Driver as MockDriverBase; }
            private set { base.Driver = value; }
        }
		public MockSimulatorBase Simulator { get; private set; }
		protected override void Dispose(bool disposing)
		{
			// Only an explicit Dispose disposes the simulator; the finalizer path does nothing.
			if (disposing)
			{
				if (Simulator != null)
				{
					Simulator.Dispose();
				}
			}
		}
	}
}
