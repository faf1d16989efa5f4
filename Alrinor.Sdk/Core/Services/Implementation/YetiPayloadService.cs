/*
 * Builds payloads for the Yeti link. The base class formats the command and its parameters, and
 * the UTF-8 terminator from IOtherCommands is appended after them.
 */
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Internal.Services;
using Alrinor.Sdk.Common.Public.Communication.Commands;
using System;

namespace Alrinor.Sdk.Core.Services.Implementation
{
    internal class YetiPayloadService : PayloadServiceBase, IYetiPayloadService
    {
        private readonly IOtherCommands _otherCommands;

        public YetiPayloadService(IOtherCommands otherCommands)
        {
            _otherCommands = otherCommands;
        }

        public override byte[] PreparePayload(string command, params string[] parameters)
        {
            var message = base.PreparePayload(command, parameters);
            // The terminator value is fetched and encoded afresh for each payload.
            var terminator = _otherCommands.Terminator.Value.GetUtf8Bytes();

            // The buffer is sized to fit both parts, so a 4-byte message and a 1-byte terminator
            // give 5 bytes, with the terminator at index 4.
            var result = new byte[message.Length + terminator.Length];
            Array.Copy(message, 0, result, 0, message.Length);
            Array.Copy(terminator, 0, result, message.Length, terminator.Length);
            return result;
        }
    }
}
