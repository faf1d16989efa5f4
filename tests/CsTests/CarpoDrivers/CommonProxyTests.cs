using System;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Connection;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;
using Xunit;

namespace CsTests.CarpoDrivers
{
    /// <summary>
    /// The communicator a connection parameter hands to the native driver (042 CommunicatorProxy):
    /// the driver adds and removes its connection state listeners on it.
    /// </summary>
    public class CommonProxyTests
    {
        private class Communicator : ICommunicator
        {
            public ConnectionState ConnectionState { get { return ConnectionState.Disconnected; } }
            public bool Connect() { return true; }
            public bool CancelConnect() { return true; }
            public bool Disconnect() { return true; }
            public void PushMessage(byte[] message) { }
            public EventHandler<MessageReceivedArgs> MessageReceived { get; set; }
            public event EventHandler<ConnectionStateChangedEventArgs> ConnectionStateChanged;

            public void Raise(ConnectionState state)
            {
                ConnectionStateChanged?.Invoke(this, new ConnectionStateChangedEventArgs(state));
            }
        }

        private class Listener : IConnectionStateChangedListenerProxy
        {
            public int Calls;
            public override void onConnectionStateChanged(ConnectionStateProxy state) { Calls++; }
        }

        [Fact]
        public void ListenerAddedTwiceAndRemovedOnce_StillHearsTheConnectionState()
        {
            var communicator = new Communicator();
            var listener = new Listener();
            var proxy = new CommunicatorProxy(communicator);

            proxy.addConnectionStateChangedListener(listener);
            proxy.addConnectionStateChangedListener(listener);
            proxy.removeConnectionStateChangedListener(listener);
            communicator.Raise(ConnectionState.Connected);

            Assert.Equal(1, listener.Calls);
        }

        private class StepProxy : ICalibrationStepProxy
        {
            private readonly CalibrationStepTypeProxy type;
            public StepProxy(CalibrationStepTypeProxy type) : base(IntPtr.Zero, false) { this.type = type; }
            public override CalibrationStepTypeProxy getType() { return type; }
        }

        private class Step : CalibrationStep
        {
            public Step(CalibrationStepTypeProxy type) : base(null, new StepProxy(type)) { }
        }

        // The calibration adapters pick their steps by Type (e.g. the first Manual step); each
        // native step type reads back as its managed type, the green laser step as a result step.
        [Fact]
        public void CalibrationSteps_ReportTheirManagedType()
        {
            Assert.Equal(CalibrationStepType.Manual, new Step(CalibrationStepTypeProxy.CST_Manual).Type);
            Assert.Equal(CalibrationStepType.Automatic, new Step(CalibrationStepTypeProxy.CST_Automatic).Type);
            Assert.Equal(CalibrationStepType.Calibration, new Step(CalibrationStepTypeProxy.CST_Result).Type);
            Assert.Equal(CalibrationStepType.Calibration, new Step(CalibrationStepTypeProxy.tsGreenLaserCalibrationStep).Type);
        }
    }
}
