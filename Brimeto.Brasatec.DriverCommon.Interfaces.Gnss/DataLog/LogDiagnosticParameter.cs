using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    /// <summary>
    /// Contains log diagnostic parameters which are required
    /// for dataset configuration.
    /// </summary>
    public class LogDiagnosticParameter : ILogDiagnosticParameter
    {
        /// <summary>
        /// Parametrised constructor
        /// </summary>
        public LogDiagnosticParameter(bool diagnostics, bool corrections, double inverval)
        {
            // The settable properties are virtual, so a derived class can change how these three
            // values are stored or checked.
            Diagnostics = diagnostics;
            Corrections = corrections;
            // A single interval serves as the rate for both diagnostic and correction messages;
            // there is no separate rate for each.
            PositionInterval = inverval;
        }


        /// <summary>
        /// Default constructor 
        /// </summary>
        public LogDiagnosticParameter()
        {
        }

        /// <summary>
        /// Parameter type property
        /// </summary>
        public LogParameterType LogParameterType
        {
            // The type tag is fixed per class, so a consumer can dispatch on it without a type
            // check.
            get { return LogParameterType.LogDiagnostic; }
        }

        /// <summary>
        /// Enabling logging of diagnostic messages
        /// </summary>
        public virtual bool Diagnostics
        {
            get;
            
            set;
        }

        /// <summary>
        /// Enabling logging of correction messages
        /// </summary>
        public virtual bool Corrections
        {
            get;
           
            set;
        }

        /// <summary>
        /// Specifies the rate of the diagnostic messages, in seconds
        /// Specifies the rate of the correction messages, in seconds
        /// </summary>
        public virtual double PositionInterval
        {
            get;

            set;
        }

    }

}
