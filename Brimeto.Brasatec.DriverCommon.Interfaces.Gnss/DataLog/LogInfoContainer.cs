using System;
using System.Collections.Generic;
using System.Linq;

using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    /// <summary>
    /// Holds a set of log infos and looks them up by type.
    /// </summary>
    public class LogInfoContainer : Brimeto.Brasatec.Interfaces.Gnss.DataLog.ILogInfoContainer
    {
        /// <summary>
        /// The sequence is kept by reference and not copied, so a lazy or later-changed source is
        /// enumerated again on every lookup.
        /// </summary>
        private readonly IEnumerable<ILogInfo> _logInfos;

        /// <summary>
        /// Initializes a new instance of the <see cref="LogInfoContainer"/> class.
        /// </summary>
        public LogInfoContainer(IEnumerable<ILogInfo> logInfos)
        {
            _logInfos = logInfos;
        }

        /// <summary>
        /// Determines whether [contains] [the specified logging info type].
        /// </summary>
        /// <typeparam name="TLogInfo">The type of the log info.</typeparam>
        /// <param name="loggingInfoType">Type of the logging info.</param>
        /// <returns>
        ///   <c>true</c> if [is succeess] [the specified logging info type]; otherwise, <c>false</c>.
        /// </returns>
        public bool HasLogInfo<TLogInfo>(LoggingInfoType<TLogInfo> loggingInfoType) 
            where TLogInfo : ILogInfo
        {
            // The match is made on the CLR type TLogInfo only; the loggingInfoType argument just
            // supplies the generic type and its value is never read.
            return _logInfos.OfType<TLogInfo>().Any();
        }

        /// <summary>
        /// Gets the log info.
        /// </summary>
        /// <typeparam name="TLogInfo">The type of the log info.</typeparam>
        /// <param name="loggingInfoType">Type of the logging info.</param>
        /// <returns></returns>
        public TLogInfo GetLogInfo<TLogInfo>(LoggingInfoType<TLogInfo> loggingInfoType) 
            where TLogInfo : ILogInfo
        {
            // Returns the first item of the requested type in sequence order; any later duplicates
            // are ignored.
            foreach (var logInfo in _logInfos.OfType<TLogInfo>())
                return logInfo;

            // With no match this gives the default of TLogInfo, which is null for an interface, so
            // call HasLogInfo first or check the result.
            return default(TLogInfo);
        }
    }
}
