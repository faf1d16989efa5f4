/*
 * Gives target drivers a common base. Subclasses supply listing, reading, writing and creating
 * targets, while this class builds the support check and the Begin/End asynchronous wrappers on
 * top of GetTarget and SetTarget and raises TargetChanged. Within this class, OnTargetChanged is
 * the only code that raises the event, so a subclass calls it after any target change it wants to
 * announce.
 */
using System;
using System.Linq;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    /// <summary>
    /// Base class representing the BRASATEC interface Target.
    /// </summary>
    public abstract class BrasatecTargetsBase : IBrasatecTargets
    {
        /// <summary>
        /// Determines whether a target type is supported.
        /// </summary>
        /// <param name="type">Device type.</param>
        /// <returns>True if supported, otherwise false.</returns>
        public virtual bool IsSupported(TargetType type)
        {
            // The abstract list is called on each check, so support follows whatever the subclass
            // returns at that moment.
            return ListSupportedTargetTypes()
                .Contains(type);
        }

        /// <inheritdoc />
        public abstract System.Collections.Generic.IEnumerable<TargetType> ListSupportedTargetTypes();

        /// <inheritdoc />
        public virtual IAsyncResult BeginGetTarget(AsyncCallback callback, object state)
        {
            // Uses the parameterless form because GetTarget takes no argument; EndGetTarget
            // retrieves the target it returns.
            return AsyncHelper.BeginMethod(GetTarget, callback, state);
        }

        /// <inheritdoc />
        public virtual IAsyncResult BeginGetTarget(AsyncCallback callback)
        {
            return BeginGetTarget(callback, null);
        }

        /// <inheritdoc />
        public virtual ITarget EndGetTarget(IAsyncResult asyncResult)
        {
            return AsyncHelper.EndMethod<ITarget>(asyncResult);
        }

        /// <inheritdoc />
        public virtual IAsyncResult BeginSetTarget(ITarget target, AsyncCallback callback, object state)
        {
            // The target is carried through to SetTarget when the helper runs it.
            return AsyncHelper.BeginMethod<ITarget>(SetTarget, target, callback, state);
        }

        /// <inheritdoc />
        public virtual IAsyncResult BeginSetTarget(ITarget target, AsyncCallback callback)
        {
            return BeginSetTarget(target, callback, null);
        }

        /// <inheritdoc />
        public virtual void EndSetTarget(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <inheritdoc />
        public abstract ITarget GetTarget();

        /// <inheritdoc />
        public abstract void SetTarget(ITarget target);

        /// <inheritdoc />
        public abstract ITarget CreateTarget(TargetType targetType);

        /// <inheritdoc />
        public virtual event EventHandler<TargetChangedEventArgs> TargetChanged;

        /// <summary>
        /// Send target changed notification.
        /// </summary>
        /// <param name="newTarget">New target.</param>
        protected virtual void OnTargetChanged(ITarget newTarget)
        {
            var evt = new TargetChangedEventArgs(newTarget);
            // The delegate is copied to a local first, so a handler removed by another thread
            // between the null check and the call cannot cause a null reference.
            var handler = TargetChanged;
            if (handler != null)
            {
                handler(this, evt);
            }
        }

        #region IBrasatecInterface Members

        /// <inheritdoc />
        public Brimeto.Brasatec.InterfaceType InterfaceType
        {
            // Reports the target interface type for every subclass.
            get { return InterfaceTypeTotalStation.Target; }
        }

        #endregion
    }
}
