/*
 * Exposes the mock sensor's simulator as an instrument face feature. Both faces are listed as
 * supported, the current face is read from the simulator, and face changes are passed on to it,
 * each after the sensor's error check.
 */
using System.Collections.Generic;
using Brimeto.Brasatec.Driver.MockTotalStation;
using DriverCommon = Brimeto.Brasatec.DriverCommon;
using Interfaces = Brimeto.Brasatec.Interfaces;

namespace CalibrationHosting
{
    internal class MockBrasatecFace : DriverCommon.Interfaces.TotalStation.BrasatecFaceBase
    {
        private readonly MockSensor _mockSensor;


        public MockBrasatecFace(MockSensor sensor)
        {
            _mockSensor = sensor;
        }

        public override IEnumerable<Interfaces.TotalStation.InstrumentFace> ListSupportedInstrumentFaces()
        {
            yield return Interfaces.TotalStation.InstrumentFace.Face1;
            yield return Interfaces.TotalStation.InstrumentFace.Face2;
        }


        public override Interfaces.TotalStation.InstrumentFace GetFace()
        {
	        _mockSensor.ThrowSensorErrors(true);
	        var isInstrumentOnFace1 = _mockSensor.Simulator.IsInstrumentOnFace1();
	        // The simulator reports only whether the instrument is on face 1, so a false reading
	        // maps to Face2.
	        return isInstrumentOnFace1 ? Interfaces.TotalStation.InstrumentFace.Face1 : Interfaces.TotalStation.InstrumentFace.Face2;
        }

        public override void ChangeFace()
        {
	        _mockSensor.ThrowSensorErrors();
	        _mockSensor.Simulator.ChangeFace();
        }
    }
}
