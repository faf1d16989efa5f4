namespace Alrinor.Sdk.Common.Internal.ParsersConstants
{
    /// <summary>
    /// A device reports an error as @E followed by its number.
    /// </summary>
    internal static class Errors
    {
        internal const string RegexPattern = @"@E(?<errorNumber>\d+)";
    }
}
