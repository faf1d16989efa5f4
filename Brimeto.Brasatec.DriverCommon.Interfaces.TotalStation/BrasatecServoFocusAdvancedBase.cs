using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation
{
   /// <summary>
   /// Base class for ServoFocusAdvanced implementations
   /// </summary>
   public abstract class BrasatecServoFocusAdvancedBase : IBrasatecServoFocusAdvanced
   {
      /// <summary>
      /// Subclasses that write this field directly skip the ServoFocusStateChanged notification.
      /// Assign through the ServoFocusState setter when listeners must be told.
      /// </summary>
      protected ServoFocusState _servoFocusState; 

      /// <summary>
      /// This is not virtual, so every subclass reports ServoFocusAdvanced.
      /// </summary>
      public InterfaceType InterfaceType
      {
         get { return InterfaceTypeTotalStation.ServoFocusAdvanced; }
      }

      /// <summary>
      /// Get the <see cref="ServoFocusParameterType">Servo Focus Parameter Types</see> that are supported
      /// </summary>
      /// <returns> An <see cref="IEnumerable{T}">IEnumerable</see> of <see cref="ServoFocusParameterType">Servo Focus Parameter Type</see> implementations
      /// </returns>
      public abstract IEnumerable<ServoFocusParameterType> ListSupportedParameterTypes();

      /// <summary>
      /// Create an instance of a <see cref="IServoFocusAdvancedParameter"> Servo Focus Parameter</see>
      /// </summary>
      /// <param name="servoFocusParameterType">The parameter type</param>
      /// <returns>An <see cref="IServoFocusAdvancedParameter">Servo Focus Parameter</see> associated with the parameter passed in</returns>
      public abstract IServoFocusAdvancedParameter CreateParameter(ServoFocusParameterType servoFocusParameterType);

      /// <summary>
      /// Set the Servo Focus Parameter used to operate the ServoFocus functionality.
      /// </summary>
      /// <param name="parameter">The parameter options.</param>
      public abstract void SetParameter(IServoFocusAdvancedParameter parameter);

      /// <summary>
      /// Get the current parameters for Servo Focus operation parameter.
      /// </summary>
      /// <param name="parameter">The requested parameter type</param>
      /// <returns>The current ServoFocus operation parameters.</returns>
      public abstract IServoFocusAdvancedParameter GetParameter(ServoFocusParameterType parameter);

      /// <summary>
      /// Notifies listeners when the servo focus state changes.
      /// </summary>
      public event EventHandler<ServoFocusStateChangedEventArgs> ServoFocusStateChanged;

      /// <summary>
      /// Occurs when the servo focus changes.
      /// </summary>
      public virtual event EventHandler<ServoFocusChangedEventArgs> ServoFocusChanged;

      /// <summary>
      /// The current servo focus state.
      /// </summary>
      public virtual ServoFocusState ServoFocusState
      {
         get { return _servoFocusState; }
         protected set
         {
            _servoFocusState = value;
            // The event fires on every assignment, even when the new state equals the old one. It
            // fires after the field is updated, so handlers that read ServoFocusState see the new
            // value. Handlers run on the setter's thread.
            OnServoFocusStateChanged(this, new ServoFocusStateChangedEventArgs(value));
         }
      }

      private void OnServoFocusStateChanged(object sender, ServoFocusStateChangedEventArgs e)
      {
         // Copying the event to a local first means a handler removed between the null check and
         // the call cannot cause a NullReferenceException.
         var handler = ServoFocusStateChanged;
         if (handler == null) return;

         handler(sender, e);
      }

      /// <summary>
      /// Check to see if a particular parameter type is supported
      /// </summary>
      /// <param name="servoFocusParameterType">The type of parameter in question</param>
      /// <returns><c>True</c> if the parameter type is supported - otherwise <c>False</c></returns>
      public virtual bool IsSupported(ServoFocusParameterType servoFocusParameterType)
      {
         // This asks the subclass for a fresh list on every call and searches it in order. If
         // ListSupportedParameterTypes returns null, Contains throws ArgumentNullException.
         return ListSupportedParameterTypes().Contains(servoFocusParameterType);
      }

      /// <summary>
      /// Begins an asynchronous request to set the Servo Focus Parameter used to operate the ServoFocus functionality.
      /// </summary>
      /// <param name="parameter">The parameter options.</param>
      /// <param name="callback">The async callback used to retrieve the results of the asynchronous operation</param>
      /// <param name="state">A user-defined object that passed to the callback procedure. Once invoked, callback can use this object to identify the operation that has completed.</param>
      /// <returns>An IAsyncResult object representing an asynchronous operation that sets the Servo Focus Parameter used to operate the ServoFocus functionality.</returns> 
      public virtual IAsyncResult BeginSetParameter(IServoFocusAdvancedParameter parameter, AsyncCallback callback, object state)
      {
         // SetParameter is passed as a delegate, so the subclass's override is what runs
         // asynchronously. The result must be ended with EndSetParameter.
         return AsyncHelper.BeginMethod<IServoFocusAdvancedParameter>(SetParameter, parameter, callback, state);
      }

      /// <summary>
      /// Begins an asynchronous request to set the Servo Focus Parameter used to operate the ServoFocus functionality.
      /// </summary>
      /// <param name="parameter">The parameter options.</param>
      /// <param name="callback">The async callback used to retrieve the results of the asynchronous operation</param>
      /// <returns>An IAsyncResult object representing an asynchronous operation that sets the Servo Focus Parameter used to operate the ServoFocus functionality.</returns> 
      public virtual IAsyncResult BeginSetParameter(IServoFocusAdvancedParameter parameter, AsyncCallback callback)
      {
         // This passes a null state, so callers of this overload get no state object back through
         // the IAsyncResult.
         return BeginSetParameter(parameter, callback, null);
      }

      /// <summary>
      /// Ends an asynchronous request to set the Servo Focus Parameter  used to operate the ServoFocus functionality.
      /// </summary>
      /// <param name="asyncResult">
      /// The result of the asynchronous operation.
      /// </param>
      public virtual void EndSetParameter(IAsyncResult asyncResult)
      {
         // This takes the IAsyncResult returned by BeginSetParameter, which has no result value,
         // so the non-generic EndMethod is used.
         AsyncHelper.EndMethod(asyncResult);
      }

      /// <summary>
      /// Begins an asynchronous request to get the current parameters for Servo Focus operation parameter.
      /// </summary>
      /// <param name="parameter">The requested parameter type</param>
      /// <param name="callback">The async callback used to retrieve the results of the asynchronous operation</param>
      /// <param name="state">A user-defined object that passed to the callback procedure. Once invoked, callback can use this object to identify the operation that has completed.</param>
      /// <returns>An IAsyncResult object representing an asynchronous operation that determines the current ServoFocus operation parameters.</returns> 
      public virtual IAsyncResult BeginGetParameter(ServoFocusParameterType parameter, AsyncCallback callback, object state)
      {
         // The result type argument here must match the one in EndGetParameter. If they differ,
         // retrieving the value will not line up.
         return AsyncHelper.BeginMethod<ServoFocusParameterType, IServoFocusAdvancedParameter>(GetParameter, parameter, callback, state);
      }

      /// <summary>
      /// Begins an asynchronous request to get the current parameters for Servo Focus operation parameter.
      /// </summary>
      /// <param name="parameter">The requested parameter type</param>
      /// <param name="callback">The async callback used to retrieve the results of the asynchronous operation</param>
      /// <returns>An IAsyncResult object representing an asynchronous operation that determines the current ServoFocus operation parameters.</returns> 
      public virtual IAsyncResult BeginGetParameter(ServoFocusParameterType parameter, AsyncCallback callback)
      {
         return BeginGetParameter(parameter, callback, null);
      }

      /// <summary>
      /// Ends an asynchronous request to get the current parameters for Servo Focus operation parameter.
      /// </summary>
      /// <param name="asyncResult">
      /// The result of the asynchronous operation.
      /// </param>
      /// <returns>The current ServoFocus operation parameters.</returns>
      public virtual IServoFocusAdvancedParameter EndGetParameter(IAsyncResult asyncResult)
      {
         // The type argument must stay IServoFocusAdvancedParameter to match BeginGetParameter.
         return AsyncHelper.EndMethod<IServoFocusAdvancedParameter>(asyncResult);
      }
   }
}
