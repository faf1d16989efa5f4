using Brimeto.Brasatec.Interfaces;
using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation
{
    public interface IBrasatecServoFocus : IBrasatecInterface
    {
        IAsyncResult BeginSetFocusDistance(double slopeDistance, AsyncCallback callback);

        IAsyncResult BeginSetFocusDistance(double slopeDistance, AsyncCallback asyncCallback, Object state);

        void EndSetFocusDistance(IAsyncResult asyncResult);

        void SetFocusDistance(double slopeDistance);
    }
}
