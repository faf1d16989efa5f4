namespace Alrinor.Sdk.Common.Internal.Services
{
    using System.Linq;
    using Extensions;
    using Public.Communication.Commands;

    /// <summary>
    /// A command's payload is its text followed by its parameters, each after a space, in UTF-8.
    /// </summary>
    internal abstract class PayloadServiceBase : IPayloadService
    {
        public virtual byte[] PreparePayload(string command, params string[] parameters)
        {
            var text = new[] { command }.Concat(parameters ?? new string[0]).Where(p => !string.IsNullOrEmpty(p));
            return string.Join(" ", text).GetUtf8Bytes();
        }

        public byte[] PreparePayload(ICommand command, params string[] parameters)
        {
            return PreparePayload(command.Value, parameters);
        }
    }
}
