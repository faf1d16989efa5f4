/*
 * Describes one client in a session, made of its ClientInfo, a SessionClientType, a TU32 timeout
 * and a TemporaryGone flag, as a DeviceValueType with TypeId 0xFF05. SessionInfo keeps these in
 * its client array. Equality is checked field by field, and the operators add reference and null
 * handling.
 */
using System;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.CommonTypes;

namespace Brimeto.Core.Supervisor
{
    [Data]
    class SessionClient : DeviceValueType
    {
        
        public const UInt16 TypeId = 0xFF05;

        private ClientInfo client;

        private SessionClientType type;

        private TU32 timeout;

        private TBool temporaryGone;

        /// <summary>
        /// Defaults are an empty ClientInfo, SessionClientType.Unknown, a new TU32 and
        /// TemporaryGone set to false, so Equals never meets a null field on a default instance.
        /// </summary>
        public SessionClient()
        {
            client = new ClientInfo();
            type = SessionClientType.Unknown;
            timeout = new TU32();
            temporaryGone = new TBool(false);
        }

        /// <summary>
        /// Values are stored as given; client, timeout and temporaryGone must be non-null, because
        /// Equals calls Equals on each of them.
        /// </summary>
        public SessionClient(ClientInfo client, SessionClientType type, TU32 timeout, TBool temporaryGone)
        {
            this.client = client;
            this.type = type;
            this.timeout = timeout;
            this.temporaryGone = temporaryGone;
        }

        public ClientInfo Client
        {
            get { return client; }
            set { client = value; }
        }

        public SessionClientType Type
        {
            get { return type; }
            set { type = value; }
        }

        public TU32 Timeout
        {
            get { return timeout; }
            set { timeout = value; }
        }

        public TBool TemporaryGone
        {
            get { return temporaryGone; }
            set { temporaryGone = value; }
        }

        public override UInt16 Type_Id
        {
            get { return (SessionClient.TypeId); }
        }

        public override int GetHashCode()
        {
            // A constant hash keeps this consistent with the field-wise Equals below.
            return (0);
        }

        public override bool Equals( object obj )
        {
            if (null == obj)
                return (false);

            // Only an exact SessionClient gets the field comparison; other types, subclasses
            // included, go to base.Equals.
            if (obj.GetType() != typeof(SessionClient))
                return (base.Equals(obj));

            SessionClient a = (SessionClient)obj;

            if ( !this.client.Equals( a.client ) )
                return (false);

            // type is an enum, so this compares the boxed enum values.
            if ( !this.type.Equals( a.type ) )
                return (false);

            if ( !this.timeout.Equals( a.timeout ) )
                return (false);

            if ( !this.temporaryGone.Equals( a.temporaryGone ) )
                return (false);

            return (true);
        }

        public static bool operator ==(SessionClient a, SessionClient b)
        {
            if (Object.ReferenceEquals(a, b))
                return (true);

            // The object casts keep these null tests from recursing into this operator; reaching
            // this point means the two references differ.
            if ((null == ((object)a)) || (null == ((object)b)))
                return (false);

            return (a.Equals(b));
        }

        public static bool operator !=(SessionClient a, SessionClient b)
        {
            return (!(a == b));
        }
    }
}
