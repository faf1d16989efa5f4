namespace Alrinor.Sdk.Common.Internal.Extensions
{
    using System;
    using System.Runtime.CompilerServices;
    using NLog;

    /// <summary>
    /// Logs an error and hands back the exception for the caller to throw or report.
    /// </summary>
    internal static class LoggerExtensions
    {
        internal static Exception LogAndThrow(this ILogger logger, Exception exception, string message = "", [CallerMemberName] string caller = "")
        {
            logger.Error(exception, string.IsNullOrEmpty(message) ? $"{caller}: {exception.Message}" : $"{caller}: {message}");
            return exception;
        }

        internal static T LogAndThrow<T>(this ILogger logger, string message, [CallerMemberName] string caller = "") where T : Exception
        {
            var exception = (T)Activator.CreateInstance(typeof(T), message);
            logger.Error(exception, $"{caller}: {message}");
            return exception;
        }
    }
}
