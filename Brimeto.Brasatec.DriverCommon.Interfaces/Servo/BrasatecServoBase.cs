using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Servo;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Servo
{
    /// <summary>
    /// The Servo interface supports all motorized functions of the device.
    /// This includes motorized online calibration, turn-to-functions and other functions supported
    /// by the Servo interface.
    /// </summary>
    public abstract class BrasatecServoBase : IBrasatecServo
    {
        /// <summary>
        /// Every servo starts out Idle until a derived driver sets another state.
        /// </summary>
        private TurnToState turnToState = TurnToState.Idle;

        /// <summary>
        /// Raised from the TurnToState setter, on whatever thread performs the set.
        /// </summary>
        public virtual event EventHandler<TurnToStateChangedEventArgs> TurnToStateChanged;

        /// <summary>
        /// Gets the current operating state of the servo
        /// </summary>
        /// <remarks>This is a default implementation raising the TurnToStateChanged event when the value is set.</remarks>		
        public virtual TurnToState TurnToState
        {
            get
            {
                return turnToState;
            }
            protected set
            {
                // The field is written before the event is raised, so handlers that read
                // TurnToState see the new value.
                turnToState = value;
                // Raised on every set, even when the value has not changed. Handlers may therefore
                // receive repeated notices of the same state.
                OnTurnToStateChanged(this, new TurnToStateChangedEventArgs(value));
            }
        }
        
        private void OnTurnToStateChanged(object sender, TurnToStateChangedEventArgs e)
        {
            EventHandler<TurnToStateChangedEventArgs> handler;

            // A local copy is taken so that a handler unsubscribing on another thread between the
            // null check and the call cannot cause a NullReferenceException.
            handler = TurnToStateChanged;

            if (handler != null)
                handler(sender, e);        
        }

        /// <summary>
        /// Gets the list of supported TurnToParameterTypes of this Driver.
        /// </summary>
        /// <returns>List of supported TurnToParameterTypes</returns>
        public abstract IEnumerable<TurnToParameterType> ListSupportedTurnToParameterTypes();

        /// <summary>
        /// Determines if a TurnToParameterType is supported by this Driver.
        /// </summary>
        /// <param name="turnToParameterType">TurnToParameterType to check for support.</param>
        /// <returns>True if type is supported, false otherwise</returns>
		/// <remarks>This is a default implementation calling ListSupportedTurnToParameterTypes.</remarks>
        public virtual bool IsSupported(TurnToParameterType turnToParameterType)
        {
            // The default implementation builds the driver's whole list on each check.
            return ListSupportedTurnToParameterTypes().Contains(turnToParameterType);
        }

        /// <summary>
        /// Gets the list of supported TurnToFeatureTypes of a specific TurnToParameteType.
        /// </summary>
        /// <param name="turnToParameterType">TurnToParameterType.</param>
        /// <returns>List of supported TurnToFeatureTypes</returns>
        public abstract IEnumerable<TurnToFeatureType> ListSupportedTurnToFeatureTypes(TurnToParameterType turnToParameterType);

        /// <summary>
        /// Determines if a specific combination of TurnToParameterType and TurnToFeatureType is supported by this Driver.
        /// </summary>
        /// <param name="turnToParameterType">TurnToParameterType</param>
        /// <param name="turnTofeaturetype">TurnToFeaturetype</param>
        /// <returns>True if combination is supported, false otherwise</returns>
		/// <remarks>This is a default implementation calling ListSupportedTurnToFeatureTypes.</remarks>
        public virtual bool IsSupported(TurnToParameterType turnToParameterType, TurnToFeatureType turnTofeaturetype)
        {
            // A parameter type the driver does not support is handled however the driver's
            // ListSupportedTurnToFeatureTypes handles it.
            return ListSupportedTurnToFeatureTypes(turnToParameterType).Contains(turnTofeaturetype);
        }

        /// <summary>
        /// Creates an ITurnToParameter of a specific parameter type.
        /// </summary>
        /// <param name="turnToParameterType">Parameter type to create.</param>
        /// <returns>ITurnToParameter</returns>
        public abstract ITurnToParameter CreateTurnToParameter(TurnToParameterType turnToParameterType);
        
        /// <summary>
        /// Creates an ITurnToFeature of a specific parameter type.
        /// </summary>
        /// <param name="turnToFeatureType">Feature type to create.</param>
        /// <returns>ITurnToFeature.</returns>
        public abstract ITurnToFeature CreateTurnToFeature(TurnToFeatureType turnToFeatureType);

        /// <summary>
        /// Starts a move and lock.
        /// </summary>
        /// <param name="parameter">ITurnToParameter that specifies the direction to move the servo to.</param>
        public abstract void TurnTo(ITurnToParameter parameter);

        /// <summary>
        /// Starts a move and lock.
        /// </summary>
        /// <param name="turnToSettings">all parameters that specify how the servo should move.</param>
        public abstract void TurnTo(TurnToSettings turnToSettings);

        /// <summary>
        /// Cancels the current TurnTo() operation.
        /// </summary>
        public abstract void CancelTurnTo();

        public virtual IAsyncResult BeginTurnTo(ITurnToParameter parameter, AsyncCallback callback, object state)
        {
            // Runs the parameter overload of TurnTo through AsyncHelper. Completion is observed
            // with EndTurnTo.
            return AsyncHelper.BeginMethod(TurnTo, parameter, callback, state);
        }

        public virtual IAsyncResult BeginTurnTo(ITurnToParameter parameter, AsyncCallback callback)
        {
            return BeginTurnTo(parameter, callback, null);
        }

        /// <summary>
        /// Same as the parameter overload, but it passes the full TurnToSettings to the settings
        /// overload of TurnTo.
        /// </summary>
        public virtual IAsyncResult BeginTurnTo(TurnToSettings settings, AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod(TurnTo, settings, callback, state);
        }

        public virtual IAsyncResult BeginTurnTo(TurnToSettings settings, AsyncCallback callback)
        {
            return BeginTurnTo(settings, callback, null);
        }

        /// <summary>
        /// Completes either BeginTurnTo overload.
        /// </summary>
        public virtual void EndTurnTo(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        public virtual IAsyncResult BeginCancelTurnTo(AsyncCallback callback, object state)
        {
            // Cancellation goes through the same AsyncHelper path, so it is completed with
            // EndCancelTurnTo and not with EndTurnTo.
            return AsyncHelper.BeginMethod(CancelTurnTo, callback, state);
        }
        
        public virtual IAsyncResult BeginCancelTurnTo(AsyncCallback callback)
        {
            return BeginCancelTurnTo(callback, null);
        }

        public virtual void EndCancelTurnTo(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }
        
        /// <summary>
        /// Fixed per class, so every derived driver reports itself as a Servo interface.
        /// </summary>
        public InterfaceType InterfaceType => InterfaceType.Servo;
    }
}
