/*
 * Models a wireless channel setting (a RadioFrequency value, a list of 16-bit channel numbers and
 * one server channel) as a variable that can be compared and sent over a binary stream.
 * ToBinaryStream writes the three fields as an enum, an array and then a single value, and
 * ParseBinaryStream reads them back in that same order, so the two methods must change together.
 * Equals compares all three fields, and the == and != operators deal with null and same-reference
 * cases before calling it.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.Variables;

namespace Brimeto.Core.WirelessNetworking
{
    [Variable]
    class Var_ChannelRange : VariableType
    {
        /// <summary>
        /// The unique variable id for this type
        /// </summary>
        public new const ushort VariableId = 64770;

        #region Fields
        /// <summary>
        /// Holds RadioFrequency.Invalid after the default constructor until a caller or
        /// ParseBinaryStream sets it.
        /// </summary>
        RadioFrequency frequency;
        TArray<TU16> channels;
        TU16 serverChannel;
        #endregion


        #region Properties
        public RadioFrequency Frequency
        {
            get { return frequency; }
            set { frequency = value; }
        }
        /// <summary>
        /// Exposes the stored TArray&lt;TU16&gt; as a plain array by casting both ways, so the
        /// conversions defined on TArray decide how the two forms relate.
        /// </summary>
        public TU16[] Channels
        {
            get { return (TU16[])channels; }
            set { channels = (TArray<TU16>)value; }
        }
        public TU16 ServerChannel
        {
            get { return serverChannel; }
            set { serverChannel = value; }
        }
        #endregion

        #region Inherited Properties
        /// <summary>
        /// Returns the VariableId constant declared with new, so code that holds only a
        /// VariableType reference still sees 64770.
        /// </summary>
        public override ushort Variable_Id { get { return VariableId; } }
        public override ushort Category { get { return (ushort)VariableCategory.Connectivity; } }
        public override byte Func_InterfaceId { get { return 253; } }
        #endregion


        #region Constructors
        public Var_ChannelRange()
        {
            frequency = RadioFrequency.Invalid;
            channels = new TArray<TU16>();
            serverChannel = new TU16();
        }

        /// <summary>
        /// Stores the arguments as given without null checks; a null argument makes Equals and
        /// ToBinaryStream throw when they call into that field.
        /// </summary>
        public Var_ChannelRange(RadioFrequency frequency, TArray<TU16> channels, TU16 serverChannel)
        {
            this.frequency = frequency;
            this.channels = channels;
            this.serverChannel = serverChannel;
        }
        #endregion


        /// <summary>
        /// A constant hash gives any two equal instances the same hash, whatever their field
        /// values.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            // An object of any other type, including a subclass, is handed to the base class
            // Equals instead of being compared field by field.
            if (obj.GetType() != typeof(Var_ChannelRange))
                return base.Equals(obj);

            Var_ChannelRange obj2 = ((Var_ChannelRange)(obj));

            // Fields are compared in declaration order and the first mismatch returns false; two
            // ranges that differ only in serverChannel pass the first two checks and fail at the
            // third.
            if (!frequency.Equals(obj2.frequency))
                return false;

            if (!channels.Equals(obj2.channels))
                return false;

            if (!serverChannel.Equals(obj2.serverChannel))
                return false;

            return true;
        }

        public static bool operator ==(Var_ChannelRange a, Var_ChannelRange b)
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

            // Reached only when both are non-null and distinct, so the instance Equals makes the
            // decision.
            return a.Equals(b);
        }

        public static bool operator !=(Var_ChannelRange a, Var_ChannelRange b)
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
            try
            {
                // The order frequency, channels, serverChannel is the wire layout that
                // ParseBinaryStream expects.
                CalrivoSerializeRoot.WriteEnum<RadioFrequency>(frequency, writer);
                channels.ToBinaryStream(writer);
                serverChannel.ToBinaryStream(writer);
            }
            catch (Exception e)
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
                // Reads follow the same order as ToBinaryStream; reading them in another order
                // would misplace every later field.
                frequency = (RadioFrequency)(CalrivoSerializeRoot.ReadEnum<RadioFrequency>(reader));
                Globals.UnPack<TArray<TU16>>(reader, out channels);
                Globals.UnPack<TU16>(reader, out serverChannel);
                // Set only after all three fields have been read without an exception.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception e)
            {
                // Marks the variable as failed before rethrowing; any field read before the error
                // may keep its new value.
                Parsed = ParsedStatus.Failed;
                throw;
            }

        }
        #endregion
    }
}
