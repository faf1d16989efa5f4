/*
 * Bridges the driver's display interface to the native display proxy of a connected total station.
 * The constructor gets that proxy from the interface proxy and hands its default button listener
 * to the base class. Most calls then check the sensor's connection state and forward to the proxy.
 * Element and button types are translated between the public and proxy enums through the nested
 * mapping tables. Elements created here carry their native proxy object, and UpdateDisplay
 * collects these into one vector and sends it in a single call.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Display;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.Display;

namespace TotalStationCalibration
{
    class TotalStationDisplay : BrasatecDisplayBase
    {
        private readonly CachingSensor _proxySensor;
        private readonly IBrasatecDisplayBetaProxy _brasatecDisplayBeta;

        /// <summary>
        /// Rebuilt on every UpdateDisplay call; the last vector built stays referenced until the
        /// next update.
        /// </summary>
        private DisplayElementVector _displayElementVector;

        /// <summary>
        /// Holds the wrapper for a custom listener, so this display keeps it referenced after
        /// SetButtonListener returns.
        /// </summary>
        private ButtonListenerProxy _buttonListener;

        /// <summary>
        /// The base initializer runs before the body, so the default button listener is fetched
        /// from the interface proxy even when the connection check below then throws.
        /// </summary>
        public TotalStationDisplay(CachingSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
            : base(new DefaultButtonListener(IBrasatecDisplayBetaProxy.getBrasatecDisplayBeta(interfaceProxy).getDefaultButtonListener()))
        {
            _proxySensor = proxySensor;
            if (_proxySensor.ConnectionState != ConnectionState.Connected)
                throw new NotConnectedException();
            _brasatecDisplayBeta = IBrasatecDisplayBetaProxy.getBrasatecDisplayBeta(interfaceProxy);
        }

        public override IEnumerable<DisplayElementType> ListSupportedElementTypes()
        {
            if (_proxySensor.ConnectionState != ConnectionState.Connected)
                throw new NotConnectedException();

            var result = _brasatecDisplayBeta.listSupportedElementTypes();

            // Select is lazy: the native list is fetched now, but each value is mapped back to a
            // DisplayElementType only as the caller enumerates.
            return result.Select(displayElementType => MappingTable<DisplayElementTypeMap, DisplayElementType, DisplayElementTypeProxy>.Map.MapValueToKey(displayElementType));
        }

        public override IEnumerable<ButtonType> ListSupportedButtonTypes()
        {
            if (_proxySensor.ConnectionState != ConnectionState.Connected)
                throw new NotConnectedException();

            var result = _brasatecDisplayBeta.listSupportedButtonTypes();

            return result.Select(buttonTypes => MappingTable<ButtonTypeMap, ButtonType, ButtonTypeProxy>.Map.MapValueToKey(buttonTypes));
        }

        public override void SetButtonListener(IButtonListener listener)
        {
            // A DefaultButtonListener is unwrapped to its native ProxyObject, so no
            // ButtonListenerProxy is created and _buttonListener keeps any earlier wrapper.
            if (listener is DefaultButtonListener)
            {
                _brasatecDisplayBeta.setButtonListener(((DefaultButtonListener)listener).ProxyObject);
                return;
            }
            _buttonListener = new ButtonListenerProxy(listener);
            _brasatecDisplayBeta.setButtonListener(_buttonListener);
        }

        public override IDisplayElement CreateDisplayElement(DisplayElementType type)
        {
            if (_proxySensor.ConnectionState != ConnectionState.Connected)
                throw new NotConnectedException();

            // A null result from the proxy is treated as an unsupported type and raised as
            // ArgumentException.
            var result = _brasatecDisplayBeta.createDisplayElement(MappingTable<DisplayElementTypeMap, DisplayElementType, DisplayElementTypeProxy>.Map.MapKeyToValue(type));

            if (result == null)
                throw new ArgumentException("Unsupported display element type", "type");

            IDisplayElement displayElement = null;
            // Only text and bitmap types get a wrapper; any other type the proxy still created
            // falls through the switch, and null is returned.
            switch (type)
            {
                case DisplayElementType<IDisplayElementText> _:
                    displayElement = new TextDisplayElement(result);
                    break;
                case DisplayElementType<IDisplayElementBitmap> _:
                    displayElement = new BitmapDisplayElement(result);
                    break;
            }
            return displayElement;
        }

        public override void UpdateDisplay(IEnumerable<IDisplayElement> displayElements)
        {
            if (_proxySensor.ConnectionState != ConnectionState.Connected)
                throw new NotConnectedException();

            // If an element has no proxy object, the exception is thrown before updateDisplay is
            // called, so the device is unchanged while this field already holds a partly filled
            // vector. An empty sequence sends an empty vector.
            _displayElementVector = new DisplayElementVector();

            foreach (var displayElement in displayElements)
            {
                var proxyObjectHolder = displayElement as IProxyObjectHolder<IDisplayElementProxy>;
                if (proxyObjectHolder == null)
                    throw new ArgumentException("Unknown display element", "displayElements");
                _displayElementVector.Add(proxyObjectHolder.ProxyObject);
            }

            _brasatecDisplayBeta.updateDisplay(_displayElementVector);
        }

        public override void ClearDisplay()
        {
            if (_proxySensor.ConnectionState != ConnectionState.Connected)
                throw new NotConnectedException();

            _brasatecDisplayBeta.clearDisplay();
        }

        public override bool GetIllumination()
        {
            if (_proxySensor.ConnectionState != ConnectionState.Connected)
                throw new NotConnectedException();

            return _brasatecDisplayBeta.getIllumination();
        }

        public override void SetIllumination(bool on)
        {
            if (_proxySensor.ConnectionState != ConnectionState.Connected)
                throw new NotConnectedException();

            _brasatecDisplayBeta.setIllumination(on);
        }

        #region Nested type: DisplayElementTypeMap

        /// <summary>
        /// Pairs each public element type with its proxy enum; MapKeyToValue converts public to
        /// proxy, and MapValueToKey converts proxy to public.
        /// </summary>
        private class DisplayElementTypeMap : MappingTable<DisplayElementTypeMap, DisplayElementType, DisplayElementTypeProxy>
        {
            protected override void Fill()
            {
                Add(DisplayElementType.Text, DisplayElementTypeProxy.DET_Text);
                Add(DisplayElementType.Bitmap, DisplayElementTypeProxy.DET_Bitmap);
            }
        }

        #endregion

        #region Nested type: ButtonTypeMap

        private class ButtonTypeMap : MappingTable<ButtonTypeMap, ButtonType, ButtonTypeProxy>
        {
        }

        #endregion
    }
}
