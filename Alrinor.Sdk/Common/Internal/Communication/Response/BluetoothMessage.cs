/*
 * Represents one Bluetooth notification as an immutable value made of the characteristic it came
 * from, its payload and when it arrived. Equality and hashing both use these three parts, with the
 * payload compared and hashed by content, so two messages built from separate arrays holding the
 * same bytes match and hash alike.
 */
namespace Alrinor.Sdk.Common.Internal.Communication.Response
{
    using System;
    using System.Collections.Generic;
    using System.Linq;

    internal class BluetoothMessage : IEquatable<BluetoothMessage>, IMessage
    {
        #region Constructors

        internal BluetoothMessage(string characteristicId, byte[] data, DateTimeOffset timestamp)
        {
            this.CharacteristicId = characteristicId;
            this.Data = data;
            this.Timestamp = timestamp;
        }

        #endregion

        #region Properties

        /// <summary>
        /// Built fresh on each read, and the pair holds the same Data array as this message.
        /// </summary>
        public KeyValuePair<string, byte[]> KeyValuePair => new KeyValuePair<string, byte[]>(this.CharacteristicId, this.Data);

        public string CharacteristicId { get; }

        public byte[] Data { get; }

        public string Sender => this.CharacteristicId;

        public DateTimeOffset Timestamp { get; }

        #endregion

        #region Public Methods and Operators

        public bool Equals(BluetoothMessage other)
        {
            if (other == null)
            {
                return false;
            }

            if (ReferenceEquals(this, other))
            {
                return true;
            }

            // The id is compared ordinally, and payloads are equal when both are null or both hold
            // the same bytes in order, so a null array never matches a non-null one.
            // DateTimeOffset equality compares the instant, so the same moment written with
            // different offsets still matches.
            return string.Equals(this.CharacteristicId, other.CharacteristicId) && ((this.Data == null && other.Data == null) || (other.Data != null && this.Data?.SequenceEqual(other.Data) == true)) && this.Timestamp.Equals(other.Timestamp);
        }

        public bool Equals(IMessage other)
        {
            // Any other IMessage kind, or null, gives false.
            var message = other as BluetoothMessage;

            return (message != null) && this.Equals(message);
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            if (ReferenceEquals(this, obj))
            {
                return true;
            }

            // The exact type must match, so a subclass instance never equals a base instance.
            if (obj.GetType() != this.GetType())
            {
                return false;
            }

            return this.Equals((BluetoothMessage)obj);
        }

        public override int GetHashCode()
        {
            unchecked
            {
                // Each part is mixed in by multiplying by 397 and XORing. For payload {1, 2} the
                // byte fold gives (17*31+1)*31+2 = 16370.
                var hashCode = this.CharacteristicId != null ? this.CharacteristicId.GetHashCode() : 0;
                // The payload hash comes from its bytes, not the array reference.
                hashCode = (hashCode * 397) ^ (this.Data != null ? this.Data.Aggregate(17, (h, b) => (h * 31) + b) : 0);
                hashCode = (hashCode * 397) ^ this.Timestamp.GetHashCode();
                return hashCode;
            }
        }

        #endregion
    }
}
