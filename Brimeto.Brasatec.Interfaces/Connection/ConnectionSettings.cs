using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Connection
{
    /// <summary>
    /// What ISensor.Connect needs: the connection type and its parameters.
    /// </summary>
    public class ConnectionSettings
    {
        private readonly ConnectionType connectionType;
        private readonly List<IConnectionParameter> connectionParameters;

        public ConnectionSettings(ConnectionType connectionType)
            : this(connectionType, Enumerable.Empty<IConnectionParameter>())
        {
        }

        public ConnectionSettings(ConnectionType connectionType, IConnectionParameter connectionParameter)
            : this(connectionType, new[] { connectionParameter })
        {
            if (connectionParameter == null)
                throw new ArgumentNullException("connectionParameter");
        }

        public ConnectionSettings(ConnectionType connectionType, IEnumerable<IConnectionParameter> connectionParameters)
        {
            if (connectionParameters == null)
                throw new ArgumentNullException("connectionParameters");

            this.connectionType = connectionType;
            this.connectionParameters = connectionParameters.ToList();
        }

        public ConnectionType ConnectionType
        {
            get { return connectionType; }
        }

        public IEnumerable<IConnectionParameter> ConnectionParameters
        {
            get { return connectionParameters.AsReadOnly(); }
        }

        /// <summary>
        /// The first parameter, or null when there is none.
        /// </summary>
        public IConnectionParameter ConnectionParameter
        {
            get { return connectionParameters.FirstOrDefault(); }
        }

        /// <summary>
        /// Whether the driver asks the user to switch the sensor on when it does not answer.
        /// </summary>
        public bool AskUserToTurnOnIfNecessary { get; set; }

        /// <summary>
        /// The first parameter of type T, or null when there is none.
        /// </summary>
        public T GetParameter<T>() where T : class, IConnectionParameter
        {
            return connectionParameters.OfType<T>().FirstOrDefault();
        }
    }
}
