/*
 * Wraps a single LinkTypes value as a device value with its own type id, so it can be written to
 * and parsed from a binary stream. The stream form is only the enum, written and read through
 * CalrivoSerializeRoot's enum helpers, and parsing records its outcome in Parsed. Equality
 * compares only the link type.
 */
using System;
using Brimeto.Types;
using Brimeto.Types.Devices;
using System.IO;

namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// LinkTypeWrap type abstraction.
    /// </summary>
    [Data]
    internal class LinkTypeWrap: DeviceValueType
    {
        private LinkTypes linkType;

        /// <summary>
        /// Reported through Type_Id to identify this wrapper type.
        /// </summary>
        public const ushort TypeId = 65289;

        #region Constructors and Destructor
        public LinkTypeWrap()
        {
            // A new wrapper reads as LinkTypes.Invalid until it is set or parsed.
            this.linkType = LinkTypes.Invalid;
        }
        public LinkTypeWrap(LinkTypes type)
        {
            this.linkType = type;
        }
        #endregion
        #region Public Properties
        public LinkTypes Type
        {
            get { return this.linkType; }
            set { this.linkType = value; }
        }
        public override ushort Type_Id
        {
            get
            {
                return LinkTypeWrap.TypeId;
            }
        }
        #endregion

        #region Standard Object Overrides

        /// <summary>
        /// Every instance hashes to 0, consistent with Equals.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }
        public override bool Equals(Object obj)
        {
            if (obj == null) return false;
            // Any other exact type, a subclass included, falls back to the base class comparison.
            if (obj.GetType() != typeof(LinkTypeWrap)) return base.Equals(obj);

            LinkTypeWrap a = (LinkTypeWrap)obj;
            if (!linkType.Equals(a.linkType)) return false;
            return true;
        }
        /// <summary>
        /// Reference checks on object casts handle nulls; two nulls are equal.
        /// </summary>
        public static bool operator ==(LinkTypeWrap a, LinkTypeWrap b)
        {
            if ((object)a != null)
            {
                if ((object)b == null) return false;
                return a.Equals(b);
            }
            else return ((object)b == null);
        }
        public static bool operator !=(LinkTypeWrap a, LinkTypeWrap b)
        {
            return !(a == b);
        }

        #endregion

        #region Memento Storage Members

        /// <summary>
        /// The whole stream form is the enum; the catch rethrows unchanged.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                CalrivoSerializeRoot.WriteEnum<LinkTypes>(linkType, writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads back exactly the enum that ToBinaryStream writes.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                linkType = (LinkTypes)CalrivoSerializeRoot.ReadEnum<LinkTypes>(reader);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Parsed records the failure before the exception is rethrown.
                Parsed = ParsedStatus.Failed;

                throw;
            }
        }

        #endregion
    }
}
