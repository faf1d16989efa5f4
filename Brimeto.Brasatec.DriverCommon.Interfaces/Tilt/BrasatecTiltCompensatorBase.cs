using System;
using Brimeto.Brasatec.Interfaces.Tilt;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Subscriptions;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Tilt
{
    /// <summary>
    /// Interface to a TIlt Compensator. 
    /// </summary>
    public abstract class BrasatecTiltCompensatorBase : IBrasatecTiltCompensator
    {
        /// <summary>
        /// Indicates whether the compensator is enabled or not.
        /// </summary>
        /// <value><c>true</c> if compensator is enabled; otherwise, <c>false</c>.</value>
        public abstract bool IsCompensatorEnabled { get; }

        /// <summary>
        /// Enables the compensator.
        /// </summary>
        public abstract void EnableCompensator();

        /// <summary>
        /// Disables the compensator.
        /// </summary>
        public abstract void DisableCompensator();

        /// <summary>
        /// Begins an asynchronous request for enabling the compensator.
        /// </summary>
        /// <remarks>
        /// <para>
        /// When an operation is started, the calling application needs to check the operation state to see if the operation 
        /// has completed. If the operation has completed, the application can call a specific operation EndXXX method. 
        /// If the operation has not completed, the application may choose to wait for the operation to complete. 
        /// When the operation is completed by the provider, the callback passed as an argument to BeginXXX is called on 
        /// a system-supplied thread from the ThreadPool.
        /// </para>
        /// </remarks>
        /// <param name="callback">An asynchronous callback to invoke when the operation completes.</param>
        /// <param name="state">A user-provided object that distinguishes this particular operation from other operations.</param>
        public virtual IAsyncResult BeginEnableCompensator(AsyncCallback callback, object state)
        {
            // The helper runs the derived EnableCompensator; its completion or failure is reported
            // through EndEnableCompensator.
            return AsyncHelper.BeginMethod(EnableCompensator, callback, state);
        }

        /// <summary>
        /// Begins an asynchronous request for enabling the compensator.
        /// </summary>
        /// <remarks>
        /// <para>
        /// When an operation is started, the calling application needs to check the operation state to see if the operation 
        /// has completed. If the operation has completed, the application can call a specific operation EndXXX method. 
        /// If the operation has not completed, the application may choose to wait for the operation to complete. 
        /// When the operation is completed by the provider, the callback passed as an argument to BeginXXX is called on 
        /// a system-supplied thread from the ThreadPool.
        /// </para>
        /// </remarks>
        /// <param name="callback">An asynchronous callback to invoke when the operation completes.</param>
        public virtual IAsyncResult BeginEnableCompensator(AsyncCallback callback)
        {
            // This overload passes a null state, so AsyncState will be null for operations started
            // through it.
            return BeginEnableCompensator(callback, null);
        }

        /// <summary>
        /// Ends a pending asynchronous operation to enable the compensator.
        /// </summary>
        /// <param name="asyncResult">The pending asynchronous request. You obtain this object returned from calling BeginEnableCompensator().</param>
        public virtual void EndEnableCompensator(IAsyncResult asyncResult)
        {
            // Calling this waits for the enable request to finish and is where a failure from
            // EnableCompensator would surface.
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Begins an asynchronous request for disabling the compensator.
        /// </summary>
        /// <remarks>
        /// <para>
        /// When an operation is started, the calling application needs to check the operation state to see if the operation 
        /// has completed. If the operation has completed, the application can call a specific operation EndXXX method. 
        /// If the operation has not completed, the application may choose to wait for the operation to complete. 
        /// When the operation is completed by the provider, the callback passed as an argument to BeginXXX is called on 
        /// a system-supplied thread from the ThreadPool.
        /// </para>
        /// </remarks>
        /// <param name="callback">An asynchronous callback to invoke when the operation completes.</param>
        /// <param name="state">A user-provided object that distinguishes this particular operation from other operations.</param>
        public virtual IAsyncResult BeginDisableCompensator(AsyncCallback callback, object state)
        {
            // The helper runs the derived DisableCompensator; its completion or failure is
            // reported through EndDisableCompensator.
            return AsyncHelper.BeginMethod(DisableCompensator, callback, state);
        }

        /// <summary>
        /// Begins an asynchronous request for disabling the compensator.
        /// </summary>
        /// <remarks>
        /// <para>
        /// When an operation is started, the calling application needs to check the operation state to see if the operation 
        /// has completed. If the operation has completed, the application can call a specific operation EndXXX method. 
        /// If the operation has not completed, the application may choose to wait for the operation to complete. 
        /// When the operation is completed by the provider, the callback passed as an argument to BeginXXX is called on 
        /// a system-supplied thread from the ThreadPool.
        /// </para>
        /// </remarks>
        /// <param name="callback">An asynchronous callback to invoke when the operation completes.</param>
        public virtual IAsyncResult BeginDisableCompensator(AsyncCallback callback)
        {
            // This overload passes a null state, so AsyncState will be null for operations started
            // through it.
            return this.BeginDisableCompensator(callback, null);
        }

        /// <summary>
        /// Ends a pending asynchronous operation to disable the compensator.
        /// </summary>
        /// <param name="asyncResult">The pending asynchronous request. You obtain this object returned from calling BeginDisableCompensator().</param>
        public virtual void EndDisableCompensator(IAsyncResult asyncResult)
        {
            // Calling this waits for the disable request to finish and is where a failure from
            // DisableCompensator would surface.
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Gets the type of the interface.
        /// </summary>
        /// <value>The interface type.</value>
        public InterfaceType InterfaceType
        {
            // This value is fixed and not virtual, so every derived compensator reports itself as
            // a TiltCompensator interface.
            get { return InterfaceType.TiltCompensator; }
        }

    }
}
