using System.Collections.Generic;
using BuildInfo;

namespace Brimeto.Brasatec.Driver.MockGnss
{
	/// <summary>
	/// OS independent sensor implementation.
	/// </summary>
	public class MockSensor : MockBase.MockSensorBase
	{

		#region private variable(s)
		private MockSimulator _Simulator;
		#endregion

		#region constructor
		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="driver"> the driver implementation sensor belongs to </param>
		/// <param name="gnsssimulator"> the mock simulator implementation </param>
		internal MockSensor(MockBase.MockDriverBase driver, MockSimulator gnsssimulator) : base(driver, gnsssimulator)
        {
            // The simulator is kept here as well as passed to the base, so features can reach it
            // through the Simulator property.
            Simulator = gnsssimulator;			
		}
		#endregion

		#region  private helpers

		protected override void OnConnected()
		{
			// The base connection logic runs first, so the simulator is only reset once the sensor
			// counts as connected.
			base.OnConnected();

			// Each connection starts from a fresh simulated state rather than carrying over values
			// from an earlier session.
			Simulator.Reset();
		}

		/// <summary>
		/// Instantiate interface
		/// </summary>
		/// <returns>List of Interfaces.</returns>
		protected override IEnumerable<IBrasatecInterface> CreateInterfaces()
		{
			// The interfaces are produced lazily in this order; each feature except subscriptions
			// is bound to this sensor.
			yield return new MockBase.Features.BrasatecSensorProperties(this);
			yield return new MockBase.Features.BrasatecPower(this);
			yield return new MockOptionCode(this);
			yield return new MockAntennaDriver(this);
			yield return new MockRtxQuickStartDriver(this);
			yield return new MockPositioning(this);
			yield return new MockElectronicBubble(this);
			yield return new MockRtkDriver(this);
			yield return new MockSatelliteService(this);
			yield return new MockNmeaOutput(this);
			yield return new Features.BrasatecSubscriptions();
		}
		#endregion

		#region Public properties
		/// <summary>
		/// Provides access to the device simulation layer interface.
		/// </summary>
		public MockSimulator Simulator { get => _Simulator;private set=> _Simulator = value; }

        #endregion
    }

}
