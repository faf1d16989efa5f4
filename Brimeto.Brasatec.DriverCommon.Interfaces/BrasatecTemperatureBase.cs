using System;
using Brimeto.Brasatec.Interfaces;

namespace Brimeto.Brasatec.DriverCommon.Interfaces
{
    /// <summary>
    /// Abstract base class for a BRASATEC temperature implementation.
    /// This class can be used as a starting point for implementing the IBrasatecTemperature interface.
    /// </summary>
    public abstract class BrasatecTemperatureBase : IBrasatecTemperature
    {
        /// <summary>
        /// Gets the type of the interface.
        /// </summary>
        /// <value>The type of the interface.</value>
        /// <returns>
        /// A <see cref="T:Brimeto.Brasatec.InterfaceType"/> value.
        /// </returns>
        public Brimeto.Brasatec.InterfaceType InterfaceType
        {
            // Fixed, non-virtual tag naming the temperature interface for every derived driver.
            get { return Brimeto.Brasatec.Interfaces.InterfaceType.Temperature; }
        }

        /// <summary>
        /// When implemented in a derived class gets the temperature within the instrument.
        /// </summary>
        /// <returns>The temperature in degrees Celsius.</returns>
        public abstract double GetTemperature();

        /// <summary>
        /// Asynchronously gets the temperature and returns an <see cref="T:System.IAsyncResult"/> that can be
        /// used to poll or wait for results, or both; this <see cref="T:System.IAsyncResult"/> may also
        /// be passed to <see cref="EndGetTemperature"/> to wait for the get to finish. 
        /// </summary>
        /// <param name="callback">The <see cref="T:System.AsyncCallback"/> delegate. </param>
        /// <param name="state">An object that contains state information for this request.</param>
        /// <returns>An <see cref="T:System.IAsyncResult"/> that references the asynchronous operation.</returns>
        public virtual IAsyncResult BeginGetTemperature(AsyncCallback callback, object state)
        {
            // GetTemperature returns a double in degrees Celsius, and the value is handed back
            // later through EndGetTemperature.
            return AsyncHelper.BeginMethod(GetTemperature, callback, state);
        }

        /// <summary>
        /// Asynchronously gets the temperature and returns an <see cref="T:System.IAsyncResult"/> that can be
        /// used to poll or wait for results, or both; this <see cref="T:System.IAsyncResult"/> may also
        /// be passed to <see cref="EndGetTemperature"/> to wait for the get to finish. 
        /// </summary>
        /// <param name="callback">The <see cref="T:System.AsyncCallback"/> delegate.</param>
        /// <returns>An <see cref="T:System.IAsyncResult"/> that references the asynchronous operation.</returns>
        public virtual IAsyncResult BeginGetTemperature(AsyncCallback callback)
        {
            // Forwards with a null state so both overloads behave the same way.
            return BeginGetTemperature(callback, null);
        }

        /// <summary>
        /// Waits for the pending asynchronous temperature get operation to complete.
        /// </summary>
        /// <param name="asyncResult">The reference to the pending asynchronous request to finish.</param>
        /// <returns>GetTemperature result.</returns>
        public virtual double EndGetTemperature(IAsyncResult asyncResult)
        {
            // The type argument has to be double to match GetTemperature; pass only the result
            // returned by BeginGetTemperature.
            return AsyncHelper.EndMethod<double>(asyncResult);
        }
    }
}
