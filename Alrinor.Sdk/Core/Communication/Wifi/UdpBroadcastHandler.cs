/*
 * Sends one UDP datagram to a broadcast address on the default port and hands any replies to a
 * caller-supplied callback. Broadcast gets a client from the factory and starts a background
 * receive loop on it before sending. The loop ends on cancellation, on a non-socket error, or on a
 * receive timeout once the overall timeout has passed. The client is then disposed.
 */
using System;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Internal.Factories;

namespace Alrinor.Sdk.Core.Communication.Wifi
{
    internal class UdpBroadcastHandler : IUdpBroadcastHandler
    {
        private static readonly NLog.Logger Logger = NLog.LogManager.GetCurrentClassLogger();
        private readonly IUdpClientFactory _udpClientFactory;

        public UdpBroadcastHandler(IUdpClientFactory udpClientFactory)
        {
            _udpClientFactory = udpClientFactory;
        }

        public bool Broadcast(IPAddress broadcastAddress, byte[] message, Action<byte[]> callback, CancellationToken ct = default(CancellationToken), TimeSpan timeout = default(TimeSpan))
        {
            var ctSource = new CancellationTokenSource();

            try
            {
                // Links the caller's token to a local source, so both the caller and the failure
                // path below can stop the receive loop.
                ct.Register(ctSource.Cancel);

                var udpClient = _udpClientFactory.Create();
                RunThread(udpClient, timeout, ctSource.Token, callback);

                var endpoint = new IPEndPoint(broadcastAddress, AlrinorSdkConstants.DefaultDistoPort);
                var bytesSent = udpClient.Send(message, message.Length, endpoint);
                Logger.Debug($"Discovery packet broadcasted to {broadcastAddress} on port {endpoint.Port}");

                // True only if every byte was sent; the receive loop keeps running either way.
                return bytesSent == message.Length;
            }
            catch (Exception exception)
            {
                // On failure the loop is stopped here, unless the caller has already cancelled.
                if (!ct.IsCancellationRequested)
                {
                    ctSource.Cancel();
                }

                Logger.Error(exception);
                return false;
            }
        }

        private static void RunThread(IUdpClient udpClient, TimeSpan timeout, CancellationToken ct, Action<byte[]> callback)
        {
            // The continuation disposes the client however the task ends, including when the token
            // is cancelled before the task starts.
            Task.Run(async () =>
            {
                var startTime = DateTime.UtcNow;

                while (!ct.IsCancellationRequested)
                {
                    try
                    {
                        var data = udpClient.Receive();
                        // Awaiting the callback means the next receive starts only after the
                        // previous packet has been handled.
                        await Task.Run(() => callback(data));
                    }
                    catch (SocketException exception)
                    {
                        if (exception.SocketErrorCode == SocketError.TimedOut)
                        {
                            // Elapsed time counts from loop start, not from the last packet. With
                            // a 5 s timeout and receives that time out every 2 s, checks at about
                            // 2 s and 4 s continue and the one at 6 s stops. With the default zero
                            // timeout, the first receive timeout ends the loop.
                            if ((DateTime.UtcNow - startTime).Duration() > timeout)
                            {
                                break;
                            }
                        }
                        else
                        {
                            // Other socket errors are logged and the loop tries to receive again.
                            Logger.Error(exception);
                        }
                    }
                    catch (Exception exception)
                    {
                        // Errors raised while cancellation is pending are not logged, but any
                        // non-socket exception ends the loop.
                        if (!ct.IsCancellationRequested)
                        {
                            Logger.Error(exception);
                        }

                        break;
                    }
                }
            }, ct).ContinueWith(t => udpClient.Dispose());
        }
    }
}
