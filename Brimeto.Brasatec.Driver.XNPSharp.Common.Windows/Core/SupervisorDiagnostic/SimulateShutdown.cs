/*
 * Defines the request and response pair for the SimulateShutdown diagnostic call, which uses
 * function id 21 on interface 0xfe with a default timeout of 0. The request carries a single
 * SimulateShutdownReason, written with WriteEnum and read with ReadEnum from CalrivoSerializeRoot,
 * so its body is just that enum. The response has no payload and marks itself parsed without
 * reading. Apart from the id, name, timeout and payload type, the pair follows the same shape as
 * the RunFileCheck pair.
 */
using System;
using System.ComponentModel;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.SupervisorDiagnostic
{
    [Request]
    internal class SimulateShutdown_Request : DeviceRequest<SimulateShutdown_Request>
    {
        #region -- Constants --
        /// <summary>
        /// SimulateShutdown_Response returns the same value from Func_Id.
        /// </summary>
        public const byte Id = 21;
        #endregion -- Constants --

        #region -- Constructors --
        // Default constructor, needed to allow deserialization
        public SimulateShutdown_Request()
        {
            // Assigning 0 gives the reason the enum's zero value, the same value an unset field
            // would hold.
            m_shutdownReason = 0;
        }

        /// <summary>
        /// Stores the reason as given; there is no range check, so any underlying value, named or
        /// not, can be sent.
        /// </summary>
        public SimulateShutdown_Request(SimulateShutdownReason shutdownReason)
        {
            m_shutdownReason = shutdownReason;
        }
        #endregion -- Constructors --

        #region -- Public member variables --
        public SimulateShutdownReason ShutdownReason
        {
            get
            {
                return m_shutdownReason;
            }

            set
            {
                m_shutdownReason = value;
            }
        }
        #endregion -- Public member variables --

        #region -- Member variables --
        private SimulateShutdownReason m_shutdownReason;
        #endregion -- Member variables --

        #region -- Overrides --

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            get { return Id; }
        }

        public override string Func_Name
        {
            get { return "SimulateShutdown"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 0xfe; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 0; }
        } 

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The enum is the whole request body; ParseBinaryStream must read it back with the
                // matching ReadEnum.
                CalrivoSerializeRoot.WriteEnum<SimulateShutdownReason>(m_shutdownReason, writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The result of ReadEnum is cast back to SimulateShutdownReason without checking
                // that it is a defined member.
                m_shutdownReason = (SimulateShutdownReason)CalrivoSerializeRoot.ReadEnum<SimulateShutdownReason>(reader);

                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Parsed becomes Failed before the rethrow, so callers can tell a failed read from
                // a completed one.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion -- Overrides --
    }

    [Response]
    internal class SimulateShutdown_Response : DeviceResponse<SimulateShutdown_Response>
    {
        #region -- Constants --
        public const byte Id = 21;
        #endregion -- Constants --

        #region -- Constructors --
        // Default constructor, needed to allow deserialization
        public SimulateShutdown_Response()
        {
        }
        #endregion -- Constructors --

        #region -- Overrides --

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            get { return Id; }
        }

        public override string Func_Name
        {
            get { return "SimulateShutdown"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 0xfe; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 0; }
        }

        /// <summary>
        /// The response sends no body.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Reads nothing, so Parsed is set to Complete regardless of count or of what remains in
        /// reader.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }            
        #endregion -- Overrides --
    }
}
