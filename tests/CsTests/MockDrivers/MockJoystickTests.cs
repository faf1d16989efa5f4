using System;
using Brimeto.Brasatec.Interfaces.Joystick;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Xunit;

namespace CsTests.MockDrivers
{
    public class MockJoystickTests
    {
        private const double Degree = Math.PI / 180;

        [Fact]
        public void JoystickPresetRightTurnsTheHorizontalAxisOnly()
        {
            using (var sensor = MockTotalStationTests.ConnectMockSensor("Brimeto.Brasatec.Driver.MockTotalStation.Windows.dll"))
            {
                var idleAngles = sensor.GetInterface<IBrasatecIdleAngles>();
                var joystick = sensor.GetInterface<IBrasatecJoystick>();
                var before = idleAngles.GetIdleAngles();

                // Full speed is 10°/s, 5° per 500 ms tick; on face 1 "Right" turns Hz up.
                var turn = (IJoystickTurnPresetDirection)joystick.CreateTurn(JoystickTurnType.HardcodedDirection);
                turn.Preset = DirectionPreset.Right;
                turn.Speed = 1;
                joystick.StartJoystick(turn);
                System.Threading.Thread.Sleep(1200);
                joystick.StopJoystick();
                var after = idleAngles.GetIdleAngles();

                Assert.True(after.HorizontalAngle - before.HorizontalAngle > 4 * Degree, "Hz did not turn");
                // The mock adds up to 0.00005° of noise to each axis on every tick: V keeps within 1e-4 rad.
                Assert.InRange(after.VerticalAngle - before.VerticalAngle, -1e-4, 1e-4);
            }
        }
    }
}
