/*
 * An immutable command holding a name, a value and two parameters, all set once in the
 * constructor; creating one logs the value and both parameters at trace level.
 */
using Alrinor.Sdk.Common.Public.Communication.Commands;
using NLog;

namespace Alrinor.Sdk.Core.Commands
{
  class Command : ICommand
  {
    public Command(string name, string value, string parameter1, string parameter2 )
    {
      Logger.Trace("command value:{0},parameter:{1},{2}", value, parameter1, parameter2);
      Name = name;
      Value = value;
      Parameter1 = parameter1;
      Parameter2 = parameter2;
    }

    /// <summary>
    /// Wrapping command name.
    /// </summary>
    public string Name { get; }

    /// <summary>
    /// Wrapping command value.
    /// </summary>
    public string Value { get; }

    /// <summary>
    /// Extra arguments are stored as given, with no checks.
    /// </summary>
    public string Parameter1 { get; }

    public string Parameter2 { get; }

    static readonly Logger Logger = LogManager.GetCurrentClassLogger();
  }
}
