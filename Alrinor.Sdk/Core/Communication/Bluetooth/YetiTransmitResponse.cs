/*
 * Wraps a device's text reply to a command and judges whether it succeeded. The constructor strips
 * everything up to the first colon to get the actual response, and maps any error marker to a fail
 * cause. Validate throws when the reply counts as failed, and ToString reports either outcome.
 */
using System;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Internal.Update;
using Alrinor.Sdk.Common.Public.Exceptions;
using Alrinor.Sdk.Common.Public.Update;

namespace Alrinor.Sdk.Core.Communication.Bluetooth
{
  class YetiTransmitResponse : IYetiTransmitResponse
  {
    public YetiTransmitResponse(
      string command,
      string rawResponse )
    {
      RawResponse = rawResponse;
      Command = command;
      if( RawResponse == "No response" )
      {
        FailCause = YetiTransmitFailCause.NoResponse;
        ActualResponse = RawResponse;
      }
      else
      {
        // The reply is split at most once, so "A:B:C" gives "B:C"; a reply without a colon is kept
        // whole.
        var subStringResponse = rawResponse.Split( new[] { ':' }, 2 );
        ActualResponse = subStringResponse.Length < 2 ? rawResponse : subStringResponse[ 1 ];

        if( ContainsError )
          FailCause = ParseFailCause( ActualResponse );
      }
    }

    /// <summary>
    /// A reply is successful when it is the no-response text, contains '!', starts with the
    /// not-available error, or has no error marker at all.
    /// </summary>
    public bool Successful =>
      RawResponse == "No response" ||
      ActualResponse.Contains( "!" ) ||
      ActualResponse.StartsWith( "@E_NOT_AVAILABLE" ) ||
      !ContainsError;

    public string RawResponse { get; }

    public string Command { get; }

    public string ActualResponse { get; }

    public YetiTransmitFailCause FailCause { get; }

    bool ContainsError => RawResponse.Contains( "@E_" );

    YetiTransmitFailCause ParseFailCause( string response )
    {
      var index = response.IndexOf( "@E_", StringComparison.Ordinal );
      // If the marker appeared only in the stripped prefix, it is not found here and the cause is
      // Unknown.
      if( index < 0 )
        return YetiTransmitFailCause.Unknown;

      var cause = ActualResponse.Substring( index + "@E_".Length );
      // Underscores are dropped and the name is parsed case-insensitively, so "@E_AB_CD" becomes
      // "ABCD".
      cause = cause.Replace( "_", "" );
      YetiTransmitFailCause parsedEnum;
      var result = Enum.TryParse( cause, true, out parsedEnum );
      return result ? parsedEnum : YetiTransmitFailCause.Unknown;
    }

    public void Validate()
    {
      if( !Successful )
        throw new YetiTransmitException( this );
    }

    public override string ToString()
    {
      return Successful ?
        $"Command {Command} - Result {ActualResponse}" :
        $"Command {Command} - Fail caused by {FailCause.Description()}, Raw response : {RawResponse}.";
    }
  }
}
