using Brimeto.Brasatec.Interfaces;
using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation
{
    public interface IBrasatecTargetIdScanning : IBrasatecInterface
    {
        IAsyncResult BeginScanTargetId(AsyncCallback callback);

        IAsyncResult BeginScanTargetId(AsyncCallback callback, Object state);

        int EndScanTargetId(IAsyncResult asyncResult);

        int ScanTargetId();
    }
}
