/*
 * A settable holder for a single terminator command object.
 */
using Alrinor.Sdk.Common.Public.Communication.Commands;

namespace Alrinor.Sdk.Core.Commands
{
  internal class OtherCommands : IOtherCommands
  {
    public ICommand Terminator { get; set; }
  }
}
