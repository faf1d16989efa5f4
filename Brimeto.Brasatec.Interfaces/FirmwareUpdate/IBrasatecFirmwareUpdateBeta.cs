using Brimeto.Brasatec.Interfaces;
using System;
using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.FirmwareUpdate
{
    public interface IBrasatecFirmwareUpdateBeta : IBrasatecInterface
    {
        IAsyncResult BeginCancelFirmwareUpdate(AsyncCallback callback);

        IAsyncResult BeginCancelFirmwareUpdate(AsyncCallback callback, object state);

        IAsyncResult BeginFirmwareUpdate(string firmwareFile, AsyncCallback callback);

        IAsyncResult BeginFirmwareUpdate(string firmwareFile, AsyncCallback callback, object state);

        void CancelFirmwareUpdate();

        void EndCancelFirmwareUpdate(System.IAsyncResult asyncResult);

        void EndFirmwareUpdate(System.IAsyncResult asyncResult);

        void FirmwareUpdate(string firmwareFile);

        event EventHandler<ProgressEventArgs> Progress;
    }
}
