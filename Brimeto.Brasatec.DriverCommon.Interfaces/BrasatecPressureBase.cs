using System; 
using Brimeto.Brasatec.Interfaces; 

namespace Brimeto.Brasatec.DriverCommon.Interfaces
{ 
    /// <summary> 
    /// Abstract base class for a BRASATEC pressure implementation. 
    /// This class can be used as a starting point for implementing the IBrasatecPressure interface. 
    /// </summary> 
    public abstract class BrasatecPressureBase : IBrasatecPressure
    {
        /// <summary>
        /// When implemented in a derived class gets the pressure.
        /// </summary>
        /// <returns>The pressure in mbar.</returns>
        public abstract double GetPressure();

        /// <summary>
        /// Asynchronously gets the pressure and returns an <see cref="T:System.IAsyncResult"/> that can be
        /// used to poll or wait for results, or both; this <see cref="T:System.IAsyncResult"/> may also
        /// be passed to <see cref="EndGetPressure"/> to wait for the get to finish. 
        /// </summary>
        /// <param name="callback">The <see cref="T:System.AsyncCallback"/> delegate. </param>
        /// <param name="state">An object that contains state information for this request.</param>
        /// <returns>An <see cref="T:System.IAsyncResult"/> that references the asynchronous operation.</returns>
        public virtual IAsyncResult BeginGetPressure(AsyncCallback callback, object state)
        {
            // GetPressure returns a double in mbar, and the value is handed back later through
            // EndGetPressure.
            return AsyncHelper.BeginMethod(GetPressure, callback, state);
        }

        /// <summary>
        /// Asynchronously gets the pressure and returns an <see cref="T:System.IAsyncResult"/> that can be
        /// used to poll or wait for results, or both; this <see cref="T:System.IAsyncResult"/> may also
        /// be passed to <see cref="EndGetPressure"/> to wait for the get to finish. 
        /// </summary>
        /// <param name="callback">The <see cref="T:System.AsyncCallback"/> delegate.</param>
        /// <returns>An <see cref="T:System.IAsyncResult"/> that references the asynchronous operation.</returns>
        public virtual IAsyncResult BeginGetPressure(AsyncCallback callback)
        {
            // Forwards with a null state so overriding the three-argument overload also covers
            // this one.
            return BeginGetPressure(callback, null);
        }

        /// <summary>
        /// Waits for the pending asynchronous pressure get operation to complete.
        /// </summary>
        /// <param name="asyncResult">The reference to the pending asynchronous request to finish.</param>
        /// <returns>GetPressure result.</returns>
        public virtual double EndGetPressure(IAsyncResult asyncResult)
        {
            // The type argument has to be double to match GetPressure; pass only the result
            // returned by BeginGetPressure.
            return AsyncHelper.EndMethod<double>(asyncResult);
        }

        /// <summary>
        /// Gets the type of the interface.
        /// </summary>
        /// <value>The type of the interface.</value>
        /// <returns>
        /// A <see cref="T:Brimeto.Brasatec.InterfaceType"/> value.
        /// </returns>
        public Brimeto.Brasatec.InterfaceType InterfaceType
        {
            // Fixed, non-virtual tag naming the pressure interface for every derived driver.
            get { return Brimeto.Brasatec.Interfaces.InterfaceType.Pressure; }
        }
    }
}
