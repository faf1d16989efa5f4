using System;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Public.Exceptions.Wifi;

namespace Alrinor.Sdk.Core.Communication.Wifi
{
    internal partial class TcpListener
    {
        /// <summary>
        /// Reads the connection until it is cancelled or closed, and queues each complete message.
        /// </summary>
        private async Task Listen(CancellationToken ct)
        {
            var buffer = new byte[4096];
            var received = new List<byte>();
            try
            {
                var stream = _tcpClient.Stream;
                while (!ct.IsCancellationRequested)
                {
                    var count = await stream.ReadAsync(buffer, 0, buffer.Length, ct);
                    if (count == 0)
                    {
                        throw new WifiConnectionException($"{_senderName}connection closed by the device");
                    }
                    for (var i = 0; i < count; i++)
                    {
                        received.Add(buffer[i]);
                    }
                    foreach (var message in _extractMessageService.Extract(received))
                    {
                        _incomingMessageQueue.Enqueue(new WifiMessage(_senderName, message));
                    }
                }
            }
            catch (OperationCanceledException)
            {
            }
            catch (ObjectDisposedException)
            {
            }
            catch (Exception e)
            {
                if (!ct.IsCancellationRequested)
                {
                    Logger.Error(e, $"{_senderName}listening failed");
                    _onError(false, e);
                }
            }
        }
    }
}
