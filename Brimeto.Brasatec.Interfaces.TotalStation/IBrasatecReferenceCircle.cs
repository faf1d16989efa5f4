using Brimeto.Brasatec.Interfaces;
using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation
{
    public interface IBrasatecReferenceCircle : IBrasatecInterface
    {
        IAsyncResult BeginSetHorizontalAngle(double horizontalAngle, AsyncCallback callback);

        IAsyncResult BeginSetHorizontalAngle(double horizontalAngle, AsyncCallback callback, Object state);

        void EndSetHorizontalAngle(IAsyncResult asyncResult);

        void SetHorizontalAngle(double horizontalAngle);
    }
}
