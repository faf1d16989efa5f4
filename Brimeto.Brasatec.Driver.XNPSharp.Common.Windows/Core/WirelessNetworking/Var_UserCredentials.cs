using System;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.Variables;

namespace Brimeto.Core.WirelessNetworking
{
    /// <summary>
    /// Record of a user name and password, with variable id 64771. The name is written before the
    /// password, which is held as a binary blob rather than a string.
    /// </summary>
    [Variable]
    internal class Var_UserCredentials : VariableType
    {
        /// <summary>
        /// The unique variable id for this type
        /// </summary>
        public new const ushort VariableId = 64771;

        #region Fields
        TStringW name;
        TBlob password;
        #endregion

        #region Properties
        public TStringW Name
        {
            get { return name; }
            set { name = value; }
        }
        public TBlob Password
        {
            get { return password; }
            set { password = value; }
        }

        #endregion

        #region Inherited Properties
        public override ushort Variable_Id { get { return VariableId; } }
        public override ushort Category { get { return (ushort)VariableCategory.Connectivity; } }
        public override byte Func_InterfaceId { get { return 253; } }
        #endregion


        #region Constructors
        /// <summary>
        /// The default record has an empty name and an empty password blob instead of nulls, so
        /// Equals and serialization work on a new instance.
        /// </summary>
        public Var_UserCredentials()
        {
            name = new TStringW();
            password = new TBlob();
        }

        public Var_UserCredentials(TStringW name, TBlob password)
        {
            this.name = name;
            this.password = password;
        }
        #endregion


        /// <summary>
        /// Every instance returns the same hash, which stays consistent with Equals even when the
        /// name or password changes after the record is placed in a hashed collection.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            // Instances of other types, including subclasses, go through the base comparison
            // rather than the field checks.
            if (obj.GetType() != typeof(Var_UserCredentials))
                return base.Equals(obj);

            Var_UserCredentials obj2 = ((Var_UserCredentials)(obj));

            if (!name.Equals(obj2.name))
                return false;

            // The password counts toward equality, so two records with the same name but different
            // blobs are not equal.
            if (!password.Equals(obj2.password))
                return false;

            return true;
        }

        public static bool operator ==(Var_UserCredentials a, Var_UserCredentials b)
        {
            // If both are null, or both are same instance, return true.
            if (System.Object.ReferenceEquals(a, b))
            {
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            return a.Equals(b);
        }

        public static bool operator !=(Var_UserCredentials a, Var_UserCredentials b)
        {
            return !(a == b);
        }
        #region Serialization Methods
        /// <summary>
        /// Packs the data into the provided BinaryWriter
        /// </summary>
        /// <param name="writer">the BinaryWriter to use</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // Exceptions are rethrown as they are, and any bytes already written stay in the
            // stream.
            try
            {
                name.ToBinaryStream(writer);
                password.ToBinaryStream(writer);
            }
            catch (System.Exception e)
            {
                throw;
            }
        }

        /// <summary>
        /// Unpacks and parses data from the provided BinaryReader, when a variable is completed, the
        /// Parsed property should be set to the correct value.
        /// </summary>
        /// <param name="reader">the BinaryReader to use</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TStringW>(reader, out name);
                // Unpack order must match write order, name then password.
                Globals.UnPack<TBlob>(reader, out password);
                Parsed = ParsedStatus.Complete;
            }
            catch (System.Exception e)
            {
                // Parsed is set to Failed before rethrowing so callers can tell the record is
                // incomplete.
                Parsed = ParsedStatus.Failed;
                throw;
            }

        }
        #endregion
    }
}
