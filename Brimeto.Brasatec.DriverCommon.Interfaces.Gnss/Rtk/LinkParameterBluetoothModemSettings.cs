using System;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    /// <summary>
    /// Link parameter for bluetooth modem connection
    /// </summary>
    public class LinkParameterBluetoothModemSettings : ILinkParameterBluetoothModemSettings
    {
        /// <summary>
        /// The delegate is stored as given and never checked, so a null here only fails later, when
        /// LoadBluetoothDevices or its async wrappers run.
        /// </summary>
        private readonly Func<BluetoothDeviceListContainer> _loadBluetoothDevicesDelegate;

        /// <summary>
        /// Initializes a new instance of the <see cref="LinkParameterBluetoothModemSettings"/> class.
        /// </summary>
        public LinkParameterBluetoothModemSettings(Func<BluetoothDeviceListContainer> loadBluetoothDevicesDelegate)
        {
            // The delegate is not called here; every load runs it again, so each call sees the
            // device list at that moment rather than one cached at construction.
            _loadBluetoothDevicesDelegate = loadBluetoothDevicesDelegate;
        }

        /// <summary>
        /// Gets the link parameter type.
        /// </summary>
        /// <value>The type.</value>
        public LinkParameterType Type => LinkParameterType.BLUETOOTHMODEM;

        /// <summary>
        /// Retrieves the bluetooth devices already known to the system.
        /// </summary>
        /// <returns>The loaded device container.</returns>
        public BluetoothDeviceListContainer LoadBluetoothDevices()
        {
            // This runs on the caller's thread and blocks until the delegate returns, and any
            // exception it throws reaches the caller as is.
            return _loadBluetoothDevicesDelegate();
        }

        ///<summary>
        /// Initializes an asynchronous request to retrieve a list of the bluetooth device names already known to the system.
        ///</summary>
        /// <remarks>The function <see cref="BeginLoadBluetoothDevices(System.AsyncCallback)"/> starts an asynchronous request to retrieve list of the bluetooth device. 
        ///  When the function returns, the request may not be completed. Use the callback function
        ///  to be notified of its completion.
        ///</remarks>
        /// <param name="callback">The delegate which has to be called when the request is completed.</param>
        /// <returns>The result interface of request.</returns>
        public virtual IAsyncResult BeginLoadBluetoothDevices(AsyncCallback callback)
        {
            // The state is passed as null, so an EndLoadBluetoothDevices paired with this overload
            // gets no custom state from the async result.
            return BeginLoadBluetoothDevices(callback, null);
        }

        ///<summary>
        /// Initializes an asynchronous request to retrieve a list of the bluetooth device names already known to the system.
        ///</summary>
        /// <remarks>The function <see cref="BeginLoadBluetoothDevices(System.AsyncCallback,object)"/> starts an asynchronous request to retrieve list of
        /// the bluetooth device. When the function returns, the request may not be completed. Use the callback function to be notified of its completion.</remarks>
        /// <param name="state">Optional custom parameter that is stored in the async result and might be used by the EndLoadBluetoothDevices method.</param>
        /// <param name="callback">The delegate which has to be called when the request is completed.</param>
        /// <returns>The result interface of request.</returns>
        public virtual IAsyncResult BeginLoadBluetoothDevices(AsyncCallback callback, object state)
        {
            // The synchronous LoadBluetoothDevices is wrapped, so the asynchronous and blocking
            // paths always run the same delegate.
            return AsyncHelper.BeginMethod(LoadBluetoothDevices, callback, state);
        }

        ///<summary> Returns the result of the asynchronous request to retrieve the bluetooth device names which are already known to the system.</summary>
        /// <remarks>The function <see cref="EndLoadBluetoothDevices"/> will return the corresponding result of the asynchronous request. It will block until the request is completed.</remarks>
        /// <param name="asyncResult">The results interface of the async command.</param>
        /// <returns>Returns the list of bluetooth device names within an object of type BluetoothDeviceListContainer.</returns>
        public virtual BluetoothDeviceListContainer EndLoadBluetoothDevices(IAsyncResult asyncResult)
        {
            // The result type given here must match what LoadBluetoothDevices returns, or the
            // typed end call cannot hand back the device container.
            return AsyncHelper.EndMethod<BluetoothDeviceListContainer>(asyncResult);
        }

        /// <summary>
        /// Bluetooth MAC address.
        /// </summary>
        public virtual string BluetoothAddress { get; set; }
        
        /// <summary>
        /// Bluetooth PIN
        /// </summary>
        public virtual string BluetoothPin { get; set; }

        /// <summary>
        /// Modem PIN
        /// </summary>
        public virtual string ModemPin { get; set; }
    }
}
