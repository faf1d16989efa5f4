/*
 * Holds one client's record as a serializable device value: a 16-bit address, a string name, an
 * access level and the addresses of the devices it is registered to. An instance is either built
 * from values or created empty and then filled by ParseBinaryStream, which reads the four fields
 * from a BinaryReader in a fixed order and records the outcome in Parsed. Equality compares all
 * four fields, and the == and != operators route through Equals after handling nulls.
 */
using System.IO;

using Brimeto.Core.CommonTypes;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Supervisor
{
    [Data]
    internal class ClientInfo: DeviceValueType
    {
        #region -- Constants --
        /// <summary>
        /// Returned through the Type_Id override to tag this value type.
        /// </summary>
        public const ushort TypeId = 0x8C81; 
               
        /// <summary>
        /// Gives every field a starting value, with the access level set to Locked, so an instance
        /// can be compared or filled by ParseBinaryStream before any data arrives.
        /// </summary>
        public ClientInfo()
        {
            m_address = new TU16();
            m_name = new TStringA();
            m_accessLevel = InstrumentAccessLevel.Locked;
            m_registeredToDevices = new TArray<TU16>();
        }

        /// <summary>
        /// Assigns the arguments as given, without validation.
        /// </summary>
        public ClientInfo(TU16 address, TStringA name, InstrumentAccessLevel accessLevel, TArray<TU16> registeredToDevices)        
        {
            m_address = address;
            m_name = name;
            m_accessLevel = accessLevel;
            m_registeredToDevices = registeredToDevices;
        }
        #endregion -- Constants --

        #region -- Public member variables --

        public TU16 Address
        {
            get
            {
                return m_address;
            }
            set
            {
                m_address = value;
            }
        }

        public TStringA Name
        {
            get
            {
                return m_name;
            }

            set
            {
                m_name = value;
            }
        }

        public InstrumentAccessLevel AccessLevel
        {
            get
            {
                return m_accessLevel;
            }
            set
            {
                m_accessLevel = value;
            }
        }

        /// <summary>
        /// The field is a TArray&lt;TU16&gt; while the property is a TU16[]; the get and set
        /// compile through conversions between those two types.
        /// </summary>
        public TU16[] RegisteredToDevices
        {
            get
            {
                return m_registeredToDevices;
            }
            set
            {
                m_registeredToDevices = value;
            }
        }
        #endregion -- Public member variables --

        #region -- Member variables --
        private TU16 m_address;
        private TStringA m_name;
        private InstrumentAccessLevel m_accessLevel;
        private TArray<TU16> m_registeredToDevices;
        #endregion -- Member variables --

        #region -- Overrides --

        public override ushort Type_Id
        {
            get { return TypeId; }
        }

        /// <summary>
        /// Every instance hashes to 0, so objects that Equals treats as equal always share a hash,
        /// even after the setters change their fields.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        #region == & != operator

        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            // Only an exact ClientInfo is compared field by field; a subclass or any other type is
            // handed to the base Equals.
            if (obj.GetType() != typeof(ClientInfo))
            {
                return base.Equals(obj);
            }

            ClientInfo o = (ClientInfo)obj;
            if (!m_address.Equals(o.m_address))
            {
                return false;
            }

            if (!m_name.Equals(o.m_name))
            {
                return false;
            }

            if (!m_accessLevel.Equals(o.m_accessLevel))
            {
                return false;
            }

            if (!m_registeredToDevices.Equals(o.m_registeredToDevices))
            {
                return false;
            }

            return true;
        }

        public static bool operator ==(ClientInfo a, ClientInfo b)
        {
            // The casts to object compare references, so this null test does not call the operator
            // again; two nulls are equal, and one null against a non-null is not.
            if (((object)a == null) || ((object)b == null))
            {
                return (object)a == null && (object)b == null;
            }
            return a.Equals(b);
        }

        public static bool operator !=(ClientInfo a, ClientInfo b)
        {
            return !(a == b);
        }
        #endregion == & != operator

        /// <summary>
        /// The count argument is not used; the order of the reads below defines the byte layout the
        /// sender must produce.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack(reader, out m_address);
                Globals.UnPack(reader, out m_name);
                m_accessLevel = (InstrumentAccessLevel)CalrivoSerializeRoot.ReadEnum<InstrumentAccessLevel>(reader);
                Globals.UnPack(reader, out m_registeredToDevices);
                Parsed = ParsedStatus.Complete;
            }
            catch (System.Exception)
            {
                // Fields unpacked before the failing read keep their new values, because each out
                // argument writes straight into the field.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion -- Overrides --
    }
}
