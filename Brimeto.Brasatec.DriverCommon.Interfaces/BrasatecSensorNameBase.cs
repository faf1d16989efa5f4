using System;
using Brimeto.Brasatec.Interfaces.SensorName;

namespace Brimeto.Brasatec.DriverCommon.Interfaces
{
    /// <summary>
    /// Abstract base class for a BRASATEC sensor name implementation.
    /// This class can be used as a starting point for implementing the IBrasatecSensorName interface.
    /// </summary>
    public abstract class BrasatecSensorNameBase : IBrasatecSensorName
    {
        /// <summary>
        /// When implemented in a derived class gets the interface type.
        /// </summary>
        /// <value>The type of the interface.</value>
        /// <returns>
        /// A <see cref="T:Brimeto.Brasatec.InterfaceType"/> value.
        /// </returns>
        public Brimeto.Brasatec.InterfaceType InterfaceType
        {
            // Fixed, non-virtual tag naming the sensor name interface for every derived driver.
            get { return Brimeto.Brasatec.Interfaces.InterfaceType.SensorName; }
        }

        /// <summary>
        /// When implemented in a derived class sets the sensor name.
        /// </summary>
        /// <param name="sensorName">Name of the sensor.</param>
        public abstract void SetSensorName(string sensorName);

        /// <summary>
        /// When implemented in a derived class gets the sensor name.
        /// </summary>
        /// <returns>Returns the sensor name.</returns>
        public abstract string GetSensorName();

        /// <summary>
        /// Asynchronously sets a sensor name and returns an <see cref="T:System.IAsyncResult"/> that can be 
        /// used to poll or wait for results, or both; this <see cref="T:System.IAsyncResult"/> may  also be passed to 
        /// <see cref="EndSetSensorName"/> to wait for the sensor name update to finish. 
        /// </summary>
        /// <param name="sensorName">string representing the sensor name to set</param>
        /// <param name="callback">The <see cref="T:System.AsyncCallback"/> delegate. </param>
        /// <param name="state">An object that contains state information for this request.</param>
        /// <returns>An <see cref="T:System.IAsyncResult"/> that references the asynchronous operation.</returns>
        public virtual IAsyncResult BeginSetSensorName(string sensorName, AsyncCallback callback, object state)
        {
            // SetSensorName returns nothing, so AsyncHelper takes the one-argument void form and
            // the name is passed through unchanged to the derived method.
            return AsyncHelper.BeginMethod(SetSensorName, sensorName, callback, state);
        }

        /// <summary>
        /// Asynchronously sets a sensor name and returns an <see cref="T:System.IAsyncResult"/> that can be 
        /// used to poll or wait for results, or both; this <see cref="T:System.IAsyncResult"/> may  also be passed to 
        /// <see cref="EndSetSensorName"/> to wait for the sensor name set operation to finish. 
        /// </summary>
        /// <param name="sensorName">string representing the sensor name to set</param>
        /// <param name="callback">The <see cref="T:System.AsyncCallback"/> delegate.</param>
        /// <returns>An <see cref="T:System.IAsyncResult"/> that references the asynchronous operation.</returns>
        public virtual IAsyncResult BeginSetSensorName(string sensorName, AsyncCallback callback)
        {
            // Forwards with a null state so overriding the three-argument form also covers this
            // overload.
            return BeginSetSensorName(sensorName, callback, null);
        }

        /// <summary>
        /// Waits for the pending asynchronous sensor name set operation to complete.
        /// </summary>
        /// <param name="asyncResult">The reference to the pending asynchronous request to finish.</param>
        public virtual void EndSetSensorName(IAsyncResult asyncResult)
        {
            // Only waits for completion; any check on the name is left to the derived
            // SetSensorName.
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Asynchronously gets the name of the sensor and returns an <see cref="T:System.IAsyncResult"/> that can be 
        /// used to poll or wait for results, or both; this <see cref="T:System.IAsyncResult"/> may  also be passed to 
        /// <see cref="EndGetSensorName"/> to wait for the get operation to finish. 
        /// </summary>
        /// <param name="callback">The <see cref="T:System.AsyncCallback"/> delegate. </param>
        /// <param name="state">An object that contains state information for this request.</param>
        /// <returns>An <see cref="T:System.IAsyncResult"/> that references the asynchronous operation.</returns>
        public virtual IAsyncResult BeginGetSensorName(AsyncCallback callback, object state)
        {
            // GetSensorName takes no argument and returns a string, so this Begin call pairs with
            // the typed EndMethod in EndGetSensorName.
            return AsyncHelper.BeginMethod(GetSensorName, callback, state);
        }

        /// <summary>
        /// Asynchronously gets the name of the sensor and returns an <see cref="T:System.IAsyncResult"/> that can be 
        /// used to poll or wait for results, or both; this <see cref="T:System.IAsyncResult"/> may also be passed to 
        /// <see cref="EndGetSensorName"/> to wait for the get operation to finish. 
        /// </summary>
        /// <param name="callback">The <see cref="T:System.AsyncCallback"/> delegate.</param>
        /// <returns>An <see cref="T:System.IAsyncResult"/> that references the asynchronous operation.</returns>
        public virtual IAsyncResult BeginGetSensorName(AsyncCallback callback)
        {
            // Forwards with a null state, as in the other overloads.
            return BeginGetSensorName(callback, null);
        }

        /// <summary>
        /// Waits for the pending asynchronous get name operation to complete.
        /// </summary>
        /// <param name="asyncResult">The reference to the pending asynchronous request to finish.</param>
        /// <returns>Returns the sensor name.</returns>
        public virtual string EndGetSensorName(IAsyncResult asyncResult)
        {
            // The type argument has to match the string returned by GetSensorName; pass only a
            // result from BeginGetSensorName.
            return AsyncHelper.EndMethod<string>(asyncResult);
        }
    }
}
