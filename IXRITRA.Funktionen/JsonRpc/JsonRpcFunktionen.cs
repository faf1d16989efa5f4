/*
 * Builds the StreamJsonRpc message handler for a stream, choosing the framing and serializer by
 * formatter. The same stream is used for both reading and writing, so both ends of a connection
 * must choose the same formatter.
 */
using IXRITRA.Logging;
using Serilog;
using StreamJsonRpc;
using System.IO;

namespace IXRITRA.Funktionen.JsonRpc
{
    public static class JsonRpcFunktionen
    {
        public static IJsonRpcMessageHandler BuildMessageHandler(eMessageFormatter formatter, Stream stream)
        {
            IJsonRpcMessageHandler MessageHandler = null;
            switch (formatter)
            {
                case eMessageFormatter.NewtonsoftJsonFormatter:
                    MessageHandler = new HeaderDelimitedMessageHandler(stream, stream, new JsonMessageFormatter());
                    break;

                case eMessageFormatter.SystemTextJsonFormatter:
                    var val = new SystemTextJsonFormatter();
                    val.JsonSerializerOptions = JsonRpcKonstanten.StandardJsonSerializerOptions;
                    MessageHandler = new HeaderDelimitedMessageHandler(stream, stream, val);
                    break;

                // MessagePack is binary, so its messages are framed with a length prefix instead
                // of text headers.
                case eMessageFormatter.MessagePackFormatter:
                    MessageHandler = new LengthHeaderMessageHandler(stream, stream, new MessagePackFormatter());
                    break;

                // Any other value uses System.Text.Json without the shared
                // StandardJsonSerializerOptions.
                default:
                    MessageHandler = new HeaderDelimitedMessageHandler(stream, stream, new SystemTextJsonFormatter());
                    break;
            }
            
            return MessageHandler;
        }
    }
}
