/*
 * Supplies the shared plumbing for a target aiming driver. Subclasses implement listing, creating,
 * setting and getting parameters, and this class builds the support check and the Begin/End
 * asynchronous pairs from those synchronous methods. Each Begin method passes its synchronous call
 * to AsyncHelper with the callback and state, and the matching End method takes the returned
 * IAsyncResult to finish it, so each Begin call is paired with its own End.
 */
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation.TargetAiming;
using System.Linq;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.TargetAiming
{
    /// <summary>
    /// Base class representing the BRASATEC interface TargetAimingBeta.
    /// </summary>
    public abstract class BrasatecTargetAimingBase : IBrasatecTargetAimingBeta
    {
        /// <inheritdoc />
        public abstract System.Collections.Generic.IEnumerable<TargetAimingParameterType> ListSupportedParameterTypes();

        /// <inheritdoc />
        public abstract ITargetAimingParameter CreateParameter(TargetAimingParameterType parameterType);

        /// <inheritdoc />
        public abstract void SetTargetAimingParameter(ITargetAimingParameter parameter);

        /// <inheritdoc />
        public abstract ITargetAimingParameter GetTargetAimingParameter(TargetAimingParameterType parameter);

        #region IBrasatecInterface Members

        /// <inheritdoc />
        public Brimeto.Brasatec.InterfaceType InterfaceType
        {
            // Fixed in the base class, so every subclass reports the target aiming interface type
            // whatever parameters it supports.
            get { return InterfaceTypeTotalStation.TargetAiming; }
        }

        #endregion

        /// <summary>
        /// Determines whether a target aiming parameter type is supported.
        /// </summary>
        /// <param name="type">Parameter type.</param>
        /// <returns>True if supported, otherwise false.</returns>
        public virtual bool IsSupported(TargetAimingParameterType type)
        {
            // The subclass list is enumerated again on each call, so an empty list makes every
            // parameter type unsupported.
            return ListSupportedParameterTypes()
                .Contains(type);
        }

        /// <inheritdoc />
        public virtual System.IAsyncResult BeginSetTargetAimingParameter(ITargetAimingParameter parameter, System.AsyncCallback callback, object state)
        {
            // The subclass's synchronous SetTargetAimingParameter is what runs here, so overriding
            // it changes both the blocking and the asynchronous paths.
            return AsyncHelper.BeginMethod<ITargetAimingParameter>(SetTargetAimingParameter, parameter, callback, state);
        }

        /// <inheritdoc />
        public virtual System.IAsyncResult BeginSetTargetAimingParameter(ITargetAimingParameter parameter, System.AsyncCallback callback)
        {
            // This shorter overload forwards to the full one with a null state object.
            return BeginSetTargetAimingParameter(parameter, callback, null);
        }

        /// <inheritdoc />
        public virtual void EndSetTargetAimingParameter(System.IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <inheritdoc />
        public virtual System.IAsyncResult BeginGetTargetAimingParameter(TargetAimingParameterType parameter, System.AsyncCallback callback, object state)
        {
            // Uses the two-type form so a parameter type goes in and an ITargetAimingParameter
            // comes back through the asynchronous result.
            return AsyncHelper.BeginMethod<TargetAimingParameterType, ITargetAimingParameter>(GetTargetAimingParameter, parameter, callback, state);
        }

        /// <inheritdoc />
        public virtual System.IAsyncResult BeginGetTargetAimingParameter(TargetAimingParameterType parameter, System.AsyncCallback callback)
        {
            return BeginGetTargetAimingParameter(parameter, callback, null);
        }

        /// <inheritdoc />
        public virtual ITargetAimingParameter EndGetTargetAimingParameter(System.IAsyncResult asyncResult)
        {
            // Takes the result of a BeginGetTargetAimingParameter call and returns it typed as
            // ITargetAimingParameter.
            return AsyncHelper.EndMethod<ITargetAimingParameter>(asyncResult);
        }
    }
}
