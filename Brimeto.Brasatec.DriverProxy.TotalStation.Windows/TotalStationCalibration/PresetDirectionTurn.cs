/*
 * Wraps a native preset-direction joystick turn so that setting Preset or Speed updates both the
 * local base-class value and the native turn. On construction, the maximum speed is taken from the
 * proxy for the base constructor, and the current speed and preset are copied from the proxy. A
 * mapping table translates between the public DirectionPreset values and their proxy counterparts
 * in both directions.
 */
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Joystick;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.Joystick;

namespace TotalStationCalibration
{
    internal class PresetDirectionTurn : JoystickTurnPresetDirection, IProxyObjectHolder<IJoystickTurnProxy> 
    {
        private class PresetDirectionMap : MappingTable<PresetDirectionMap, DirectionPreset, DirectionPresetProxy>
        {
            protected override void Fill()
            {
                Add(DirectionPreset.Up, DirectionPresetProxy.DP_Up);
                Add(DirectionPreset.UpRight, DirectionPresetProxy.DP_UpRight);
                Add(DirectionPreset.Right, DirectionPresetProxy.DP_Right);
                Add(DirectionPreset.DownRight, DirectionPresetProxy.DP_DownRight);
                Add(DirectionPreset.Down, DirectionPresetProxy.DP_Down);
                Add(DirectionPreset.DownLeft, DirectionPresetProxy.DP_DownLeft);
                Add(DirectionPreset.Left, DirectionPresetProxy.DP_Left);
                Add(DirectionPreset.UpLeft, DirectionPresetProxy.DP_UpLeft);
            }
        }

        /// <summary>
        /// The base constructor runs before ProxyObject is assigned, so the maximum speed is read
        /// from the parameter directly. ProxyObject must be set before UpdateFromProxy, which reads
        /// it.
        /// </summary>
        public PresetDirectionTurn(IJoystickTurnProxy proxyObject) : base(IJoystickTurnProxy.getJoystickTurnPresetDirection(proxyObject).getMaximumSpeed())
        {
            ProxyObject = proxyObject;
            UpdateFromProxy();
        }

        /// <inheritdoc />
        public override DirectionPreset Preset
        {
            get { return base.Preset; }
            set
            {
                base.Preset = value;
                IJoystickTurnProxy.getJoystickTurnPresetDirection(ProxyObject).setDirectionPreset(PresetDirectionMap.Map.MapKeyToValue(value));
            }
        } 

        /// <inheritdoc />
        public override double Speed
        {
            get { return base.Speed; }
            set
            {
                base.Speed = value;
                IJoystickTurnProxy.getJoystickTurnPresetDirection(ProxyObject).setSpeed(value);
            }
        }

        public IJoystickTurnProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            // Writing base.Speed and base.Preset calls the base setters, not the overrides above,
            // so pulling state from the proxy does not write it back to the proxy.
            base.Speed = IJoystickTurnProxy.getJoystickTurnPresetDirection(ProxyObject).getSpeed();
            base.Preset = PresetDirectionMap.Map.MapValueToKey(IJoystickTurnProxy.getJoystickTurnPresetDirection(ProxyObject).getDirectionPreset());
        }
    }
}
