/*
 * Defines the request and response pair for the RunFileCheck diagnostic call. Both report function
 * id 22 on interface 0xfe with a default timeout of 10. The request carries one string argument:
 * ToBinaryStream writes it and ParseBinaryStream reads it back, so the two must stay in step. The
 * response has no payload; it writes nothing and marks itself parsed without reading.
 */
using System;
using System.ComponentModel;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.SupervisorDiagnostic
{
    [Request]
    internal class RunFileCheck_Request : DeviceRequest<RunFileCheck_Request>
    {
        #region -- Constants --
        /// <summary>
        /// RunFileCheck_Response returns the same value from Func_Id.
        /// </summary>
        public const byte Id = 22;
        #endregion -- Constants --

        #region -- Constructors --
        // Default constructor, needed to allow deserialization
        public RunFileCheck_Request()
        {
            // Starts with an empty string, so ToBinaryStream has an argument to write even if none
            // was set.
            m_argument = new TStringA();
        }

        /// <summary>
        /// Stores the given argument without validation.
        /// </summary>
        public RunFileCheck_Request(TStringA argument)
        {
            m_argument = argument;
        }
        #endregion -- Constructors --

        #region -- Public member variables --
        public TStringA Argument
        {
            get
            {
                return m_argument;
            }
            set
            {
                m_argument = value;
            }
        }
        #endregion -- Public member variables --

        #region -- Member variables --
        private TStringA m_argument;
        #endregion -- Member variables --

        #region -- Overrides --

        /// <summary>
        /// The attribute's default matches the value the getter returns.
        /// </summary>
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
            get { return "RunFileCheck"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 0xfe; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 10; }
        } 

        /// <summary>
        /// Writes only the argument string; the catch rethrows unchanged and, unlike the parsing
        /// path, leaves Parsed alone.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                m_argument.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads the same single string that ToBinaryStream writes; count is not used.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack(reader, out m_argument);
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

    [Response]
    internal class RunFileCheck_Response : DeviceResponse<RunFileCheck_Response>
    {
        #region -- Constants --
        public const byte Id = 22;
        #endregion -- Constants --

        #region -- Constructors --
        // Default constructor, needed to allow deserialization
        public RunFileCheck_Response()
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
            get { return "RunFileCheck"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 0xfe; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 10; }
        }

        /// <summary>
        /// Nothing is written, so the response body is empty.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Reads no bytes from reader and sets Parsed to Complete, whatever count says.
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
