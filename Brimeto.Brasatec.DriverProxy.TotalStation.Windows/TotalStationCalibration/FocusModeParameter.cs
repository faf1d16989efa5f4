/*
 * Wraps a device-side servo focus parameter proxy as a focus-mode parameter, converting between
 * the driver's FocusMode values and the proxy's FocusModeProxy values through a private two-way
 * mapping table. The supported modes and the current mode are read from the proxy when the object
 * is built. Setting Mode writes the change through to the proxy, while UpdateFromProxy pulls the
 * device value back in without sending it out again.
 */
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.ServoFocusAdvanced;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced;
namespace TotalStationCalibration
{
    class FocusModeParameter : ServoFocusParameterFocusMode , IProxyObjectHolder<IServoFocusAdvancedParameterProxy>
    {
        private IServoFocusAdvancedParameterProxy proxy;

        /// <summary>
        /// The focus-mode view comes from the static helper because the base constructor arguments
        /// are evaluated before this instance or its ProxyObject exists. Select is lazy, so each
        /// supported mode is translated only when the list is enumerated.
        /// </summary>
        public FocusModeParameter(IServoFocusAdvancedParameterProxy proxyObject)
            : base(System.Linq.Enumerable.Select(GetFocusModeProxy(proxyObject).listSupportedFocusModes(), mode => MappingTable<FocusModeMapping, FocusMode, FocusModeProxy>.Map.MapValueToKey(mode)),
                   MappingTable<FocusModeMapping, FocusMode, FocusModeProxy>.Map.MapValueToKey(GetFocusModeProxy(proxyObject).getMode()))
        {
            ProxyObject = proxyObject;
        }

        public override FocusMode Mode
        {
            get { return base.Mode; }
            set
            {
                FocusModeProxy focusModeProxy;
                // The local value is stored first, then mapped to its proxy counterpart and pushed
                // to the device's focus-mode view.
                base.Mode = value;
                focusModeProxy = MappingTable<FocusModeMapping, FocusMode, FocusModeProxy>.Map.MapKeyToValue(value);
                GetFocusModeProxy(ProxyObject).setMode(focusModeProxy);
            }
        }

        /// <summary>
        /// Static so that the base constructor call can use it. It fetches the focus-mode view of
        /// the generic parameter proxy on every call instead of caching it.
        /// </summary>
        private static IServoFocusAdvancedParameterFocusModeProxy GetFocusModeProxy(IServoFocusAdvancedParameterProxy proxyObject)
        {
            return IServoFocusAdvancedParameterProxy.getServoFocusAdvancedParameterFocusMode(proxyObject);
        }

        public IServoFocusAdvancedParameterProxy ProxyObject
        {
            get { return proxy; }
            private set { proxy = value; }
        }

        public void UpdateFromProxy()
        {
            // Assigns base.Mode rather than Mode, so the value read from the device is not written
            // back to it.
            base.Mode = MappingTable<FocusModeMapping, FocusMode, FocusModeProxy>.Map.MapValueToKey(GetFocusModeProxy(ProxyObject).getMode());
        }

        private class FocusModeMapping : MappingTable<FocusModeMapping, FocusMode, FocusModeProxy>
        {
            /// <summary>
            /// Pairs each FocusMode with one FocusModeProxy value. Writes use the table
            /// key-to-value and reads use it value-to-key, so any mode the caller may set or the
            /// device may report needs a pair here.
            /// </summary>
            protected override void Fill()
            {
                Add(FocusMode.Auto, FocusModeProxy.FM_Auto);
                Add(FocusMode.AutoSensitivityHigh, FocusModeProxy.AUTO_SENSITIVITY_HIGH);
                Add(FocusMode.AutoSensitivityLow, FocusModeProxy.AUTO_SENSITIVITY_LOW);
                Add(FocusMode.AutoSensitivityMedium, FocusModeProxy.AUTO_SENSITIVITY_MEDIUM);
                Add(FocusMode.AutoSensitivitySuperHigh, FocusModeProxy.AUTO_SENSITIVITY_SUPER_HIGH);
                Add(FocusMode.Manual, FocusModeProxy.FM_Manual);
                Add(FocusMode.Off, FocusModeProxy.FM_Off);
                Add(FocusMode.OneShot, FocusModeProxy.FM_OneShot);
            }
        }
    }
}
