using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Subscriptions;
using System;

namespace Brimeto.Brasatec.Interfaces.Tilt
{
    public interface IBrasatecTiltCompensator : IBrasatecInterface
    {
        bool IsCompensatorEnabled { get; }

        IAsyncResult BeginDisableCompensator(AsyncCallback callback);

        IAsyncResult BeginDisableCompensator(AsyncCallback callback, object state);

        IAsyncResult BeginEnableCompensator(AsyncCallback callback);

        IAsyncResult BeginEnableCompensator(AsyncCallback callback, object state);

        void DisableCompensator();

        void EnableCompensator();

        void EndDisableCompensator(IAsyncResult asyncResult);

        void EndEnableCompensator(IAsyncResult asyncResult);
    }
}
