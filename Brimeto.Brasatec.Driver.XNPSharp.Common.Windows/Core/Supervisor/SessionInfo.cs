/*
 * Describes a session by its ID, a text description and an array of SessionClient entries, as a
 * DeviceValueType with TypeId 0xFF04. ParseBinaryStream fills the three fields from a BinaryReader
 * in that order and records the outcome in Parsed. The SessionClients property converts between
 * the stored TArray and a plain array. Equality follows the same field-by-field pattern as the
 * other supervisor types.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.CommonTypes;

namespace Brimeto.Core.Supervisor
{
    [Data]
    class SessionInfo : DeviceValueType
    {
        public const UInt16 TypeId = 0xFF04;

        private TU32 sessionId;

        private TStringA description;

        private TArray<SessionClient> sessionClients;


        /// <summary>
        /// Starts with an empty client array rather than null, so SessionClients and Equals work
        /// before any parse.
        /// </summary>
        public SessionInfo()
        {
            sessionId = new TU32();
            description = new TStringA();
            sessionClients = new TArray<SessionClient>();
        }

        public SessionInfo(TU32 sessionId, TStringA description, TArray<SessionClient> sessionClients)
        {
            this.sessionId = sessionId;
            this.description = description;
            this.sessionClients = sessionClients;
        }

        public TU32 SessionId
        {
            get { return sessionId; }
            set { sessionId = value; }
        }

        public TStringA Description
        {
            get { return description; }
            set { description = value; }
        }

        /// <summary>
        /// Both the getter and the setter rely on TArray's explicit conversions to and from
        /// SessionClient[].
        /// </summary>
        public SessionClient[] SessionClients
        {
            get
            {
                return ((SessionClient[])sessionClients);
            }

            set
            {
                sessionClients = (TArray<SessionClient>)value;
            }
        }

        public override UInt16 Type_Id
        {
            get { return (SessionInfo.TypeId); }
        }

        public override int GetHashCode()
        {
            return (0);
        }

        public override bool Equals( object obj )
        {
            if (null == obj)
                return (false);

            if (obj.GetType() != typeof(SessionInfo))
                return (base.Equals(obj));

            SessionInfo a = (SessionInfo)obj;

            if ( !this.sessionId.Equals( a.sessionId ) )
                return (false);

            if ( !this.description.Equals( a.description ) )
                return (false);

            // Client lists are compared through TArray's own Equals.
            if ( !this.sessionClients.Equals( a.sessionClients ) )
                return (false);

            return (true);
        }

        public static bool operator ==(SessionInfo a, SessionInfo b)
        {
            if (Object.ReferenceEquals(a, b))
                return (true);

            if ((null == ((object)a)) || (null == ((object)b)))
                return (false);

            return (a.Equals(b));
        }

        public static bool operator !=(SessionInfo a, SessionInfo b)
        {
            return (!(a == b));
        }

        /// <summary>
        /// Parses the value from its binary data.
        /// </summary>
        public override void ParseBinaryStream( BinaryReader reader, int count )
        {
            try
            {
                // Reads in wire order: session ID, then description, then the client array; each
                // UnPack writes straight into its field through out.
                Globals.UnPack( reader, out this.sessionId );
                Globals.UnPack( reader, out this.description );
                Globals.UnPack( reader, out this.sessionClients );

                // Set only after all three fields have been unpacked without an exception.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Marks the value Failed before rethrowing; fields unpacked before the error keep
                // the values already read.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
