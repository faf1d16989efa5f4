/*
 * Represents one Wi-Fi message as its sender, its payload and the local time it was created.
 * Equality requires the same payload array instance, the same sender text and the same timestamp.
 * The hash code uses the same three parts, so equal messages always hash alike.
 */
namespace Alrinor.Sdk.Common.Internal.Communication.Response
{
    using System;

    internal class WifiMessage : IEquatable<WifiMessage>, IMessage
    {
        public WifiMessage(string sender, byte[] data)
        {
            this.Sender = sender;
            this.Data = data;
            // Set at construction, so two messages built from identical input at different moments
            // are not equal.
            this.Timestamp = DateTimeOffset.Now;
        }

        #region Properties

        public byte[] Data { get; }

        public string Sender { get; }

        public DateTimeOffset Timestamp { get; }

        #endregion

        #region Public Methods and Operators

        public bool Equals(WifiMessage other)
        {
            if (other == null)
            {
                return false;
            }

            if (ReferenceEquals(this, other))
            {
                return true;
            }

            // Equals on two arrays compares references, so a separate array with the same bytes
            // does not match.
            return Equals(this.Data, other.Data) && string.Equals(this.Sender, other.Sender) && this.Timestamp.Equals(other.Timestamp);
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

            if (obj.GetType() != GetType())
            {
                return false;
            }

            return Equals((WifiMessage)obj);
        }

        public override int GetHashCode()
        {
            unchecked
            {
                var hashCode = Data != null ? Data.GetHashCode() : 0;
                hashCode = (hashCode * 397) ^ (Sender != null ? Sender.GetHashCode() : 0);
                hashCode = (hashCode * 397) ^ Timestamp.GetHashCode();
                return hashCode;
            }
        }

        #endregion
    }
}
