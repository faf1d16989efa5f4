using System.Collections.Generic;
using Alrinor.Sdk.Common.Public.Communication.Commands;

namespace Alrinor.Sdk.Core.Commands
{
  /// <summary>
  /// The error texts of the commands file, by error key.
  /// </summary>
  internal class ErrorMessageDictionary : IErrorMessageDictionary
  {
    private readonly IDictionary<string, string> _errors;

    public ErrorMessageDictionary(IDictionary<string, string> errors)
    {
      _errors = errors;
    }

    public string GetExceptionMessage(string key)
    {
      return key != null && _errors.TryGetValue(key, out var message) ? message : $"Unknown error {key}";
    }
  }
}
