using Brimeto.Brasatec.Interfaces.TotalStation;
using System;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IBrasatecTargets : IBrasatecInterface
    {
        IAsyncResult BeginGetTarget(AsyncCallback callback);

        IAsyncResult BeginGetTarget(AsyncCallback callback, object state);

        IAsyncResult BeginSetTarget(ITarget target, AsyncCallback callback);

        IAsyncResult BeginSetTarget(ITarget target, AsyncCallback callback, object state);

        ITarget CreateTarget(TargetType targetType);

        ITarget EndGetTarget(IAsyncResult asyncResult);

        void EndSetTarget(IAsyncResult asyncResult);

        ITarget GetTarget();

        bool IsSupported(TargetType type);

        System.Collections.Generic.IEnumerable<TargetType> ListSupportedTargetTypes();

        void SetTarget(ITarget target);

        event EventHandler<TargetChangedEventArgs> TargetChanged;
    }
}
