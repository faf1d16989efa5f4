using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation
{
    public interface IBrasatecHorizontalAngleAdjustment : IBrasatecInterface
    {
        IAsyncResult BeginGetHorizontalAngleOffset(AsyncCallback callback);

        IAsyncResult BeginGetHorizontalAngleOffset(AsyncCallback callback, object state);

        IAsyncResult BeginSetHorizontalAngleOffset(double horizontalAngleOffset, AsyncCallback callback);

        IAsyncResult BeginSetHorizontalAngleOffset(double horizontalAngleOffset, AsyncCallback callback, object state);

        double EndGetHorizontalAngleOffset(IAsyncResult asyncResult);

        void EndSetHorizontalAngleOffset(IAsyncResult asyncResult);

        double GetHorizontalAngleOffset();

        void SetHorizontalAngleOffset(double horizontalAngleOffset);
    }
}
