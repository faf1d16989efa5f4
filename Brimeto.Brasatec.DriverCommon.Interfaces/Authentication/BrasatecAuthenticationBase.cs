/*
 * Base class for authentication interfaces. Subclasses supply the synchronous operations: setting
 * the PIN, and getting the PIN and the PUK. Each operation is also offered as a Begin/End pair in
 * the IAsyncResult pattern. Each Begin method passes the abstract operation, with its argument,
 * callback and state, to AsyncHelper.BeginMethod. The matching End method hands the returned
 * IAsyncResult to AsyncHelper.EndMethod. The Begin overloads without a state argument forward null
 * as the state.
 */
using System;
using Brimeto.Brasatec.Interfaces.Authentication;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Authentication
{
    public abstract class BrasatecAuthenticationBase : IBrasatecAuthentication
    {
        public abstract void SetAuthenticationPin(string pin);
        public abstract string GetAuthenticationPin();
        public abstract string GetAuthenticationPuk();

        /// <summary>
        /// A fixed tag that identifies this object as the authentication interface, whatever the
        /// subclass.
        /// </summary>
        public InterfaceType InterfaceType { get { return InterfaceType.Authentication; } }

        public virtual IAsyncResult BeginSetAuthenticationPin(string pin, AsyncCallback asyncCallback, object state)
        {
            // SetAuthenticationPin is passed as a delegate bound to this instance, so the subclass
            // override is the code that runs.
            return AsyncHelper.BeginMethod(SetAuthenticationPin, pin, asyncCallback, state);
        }

        public virtual IAsyncResult BeginSetAuthenticationPin(string pin, AsyncCallback asyncCallback)
        {
            return BeginSetAuthenticationPin(pin, asyncCallback, null);
        }

        public virtual void EndSetAuthenticationPin(IAsyncResult asyncResult)
        {
            // Expects the IAsyncResult returned by BeginSetAuthenticationPin; nothing is returned
            // because the operation is void.
            AsyncHelper.EndMethod(asyncResult);
        }

        public virtual IAsyncResult BeginGetAuthenticationPin(AsyncCallback asyncCallback, object state)
        {
            return AsyncHelper.BeginMethod(GetAuthenticationPin, asyncCallback, state);
        }

        public virtual IAsyncResult BeginGetAuthenticationPin(AsyncCallback asyncCallback)
        {
            return BeginGetAuthenticationPin(asyncCallback, null);
        }

        public virtual string EndGetAuthenticationPin(IAsyncResult asyncResult)
        {
            // The generic overload yields the string produced by GetAuthenticationPin.
            return AsyncHelper.EndMethod<string>(asyncResult);
        }

        public virtual IAsyncResult BeginGetAuthenticationPuk(AsyncCallback asyncCallback, object state)
        {
            return AsyncHelper.BeginMethod(GetAuthenticationPuk, asyncCallback, state);
        }

        public virtual IAsyncResult BeginGetAuthenticationPuk(AsyncCallback asyncCallback)
        {
            return BeginGetAuthenticationPuk(asyncCallback, null);
        }

        public virtual string EndGetAuthenticationPuk(IAsyncResult asyncResult)
        {
            return AsyncHelper.EndMethod<string>(asyncResult);
        }
    }
}
