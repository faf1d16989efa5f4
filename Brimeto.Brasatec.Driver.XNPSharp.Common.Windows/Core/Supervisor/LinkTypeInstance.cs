/*
 * Holds a device value that describes a link: its LinkTypes value plus an adapter name and
 * description as wide strings. ParseBinaryStream fills the three fields from a binary stream in
 * the order type, name, description, and records success or failure in Parsed. Two instances are
 * equal when all three fields compare equal, the == and != operators settle null operands before
 * calling Equals, and the hash code is constant.
 */
using System;
using Brimeto.Types;
using Brimeto.Types.Devices;
using System.IO;

namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// LinkTypeInstance type abstraction.
    /// </summary>
    [Data]
    internal class LinkTypeInstance: DeviceValueType
    {
        private LinkTypes linkType;
        private TStringW adapterName;
        private TStringW adapterDescription;

        /// <summary>
        /// Reported through Type_Id to identify this value type.
        /// </summary>
        public const ushort TypeId = 65290;

        #region Constructors and Destructor
        /// <summary>
        /// Starts as LinkTypes.Invalid with empty strings, so Equals has non-null strings to call
        /// on.
        /// </summary>
        public LinkTypeInstance()
        {
            this.linkType = LinkTypes.Invalid;
            this.adapterName = new TStringW();
            this.adapterDescription = new TStringW();
        }
        /// <summary>
        /// Parameters come name before description; the fields are assigned in the other order,
        /// which has no effect on the result.
        /// </summary>
        public LinkTypeInstance(LinkTypes type, TStringW adapterName, TStringW adapterDescription)
        {
            this.linkType = type;
            this.adapterDescription = adapterDescription;
            this.adapterName = adapterName;
        }
        #endregion
        #region Public Properties
        public LinkTypes Type
        {
            get { return this.linkType; }
            set { this.linkType = value; }
        }
        public TStringW AdapterName
        {
            get { return this.adapterName; }
            set { this.adapterName = value; }
        }
        public TStringW AdapterDescription
        {
            get { return this.adapterDescription; }
            set { this.adapterDescription = value; }
        }
        public override ushort Type_Id
        {
            get
            {
                return LinkTypeInstance.TypeId;
            }
        }
        #endregion

        #region Standard Object Overrides

        /// <summary>
        /// A constant hash keeps equal instances hashing alike whatever their fields.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }
        public override bool Equals(Object obj)
        {
            if (obj == null) return false;
            // An object of any other exact type is compared by the base class instead.
            if (obj.GetType() != typeof(LinkTypeInstance)) return base.Equals(obj);

            LinkTypeInstance a = (LinkTypeInstance)obj;
            if (!linkType.Equals(a.linkType)) return false;
            // String comparison is delegated to TStringW's Equals.
            if (!adapterName.Equals(a.adapterName)) return false;
            if (!adapterDescription.Equals(a.adapterDescription)) return false;
            return true;
        }
        /// <summary>
        /// Two null references are equal, a null and a non-null are not, and otherwise Equals
        /// decides.
        /// </summary>
        public static bool operator ==(LinkTypeInstance a, LinkTypeInstance b)
        {
            if ((object)a != null)
            {
                if ((object)b == null) return false;
                return a.Equals(b);
            }
            else return ((object)b == null);
        }
        public static bool operator !=(LinkTypeInstance a, LinkTypeInstance b)
        {
            return !(a == b);
        }

        #endregion

        #region Memento Storage Members

        /// <summary>
        /// Reads the link type, then the name, then the description, so whatever produced the
        /// stream must have written them in that order.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                linkType = (LinkTypes)CalrivoSerializeRoot.ReadEnum<LinkTypes>(reader);
                Globals.UnPack<TStringW>(reader, out adapterName);
                Globals.UnPack<TStringW>(reader, out adapterDescription);
                // Set only once all three reads have succeeded.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Fields read before the error keep their new values while Parsed records the
                // failure, and the exception is rethrown.
                Parsed = ParsedStatus.Failed;

                throw;
            }
        }

        #endregion
    }
}
