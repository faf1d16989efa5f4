using System;

namespace Brimeto.Brasatec.Interfaces.Diagnostics
{
    public interface IBrasatecDiagnostics : IBrasatecInterface
    {
        IAsyncResult BeginSendGetCommand(uint id, byte[] command, uint responseId, AsyncCallback callback);

        IAsyncResult BeginSendGetCommand(uint id, byte[] command, uint responseId, AsyncCallback callback, object state);

        IAsyncResult BeginSendSetCommand(uint id, byte[] command, uint responseId, AsyncCallback callback);

        IAsyncResult BeginSendSetCommand(uint id, byte[] command, uint responseId, AsyncCallback callback, object state);

        byte[] EndSendGetCommand(IAsyncResult asyncResult);

        void EndSendSetCommand(IAsyncResult asyncResult);

        byte[] SendGetCommand(uint id, byte[] command, uint responseId);

        void SendSetCommand(uint id, byte[] command, uint responseId);

        event EventHandler<RawMessageArgs> RawMessageReceived;
    }
}
