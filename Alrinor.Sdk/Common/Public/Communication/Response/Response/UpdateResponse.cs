using System;
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
    /// <summary>
    /// Update response model.
    /// </summary>
    [ComVisible(true)]
    public class UpdateResponse : ResponseBase, IEquatable<UpdateResponse>
    {
        /// <summary>Constructor.</summary>
        /// <param name="rawResponse">Raw response.</param>
        /// <param name="updateBlockSize">Update block size.</param>
        /// <param name="updateFlagSuccessful">Update flag successful.</param>
        /// <param name="writeSuccessful">Write successful.</param>
        /// <param name="checkSumSuccessful">Ckeck sum successful.</param>
        /// <param name="activateSuccessful">Activiate successful.</param>
        /// <param name="resetDeviceSuccessful">Reset device successful.</param>
        /// <param name="isUpdateMode">Is update mode.</param>
        internal UpdateResponse(string rawResponse, string updateBlockSize, bool updateFlagSuccessful, bool writeSuccessful, bool checkSumSuccessful, bool activateSuccessful, bool resetDeviceSuccessful, int isUpdateMode) : base(rawResponse)
        {
            // Internal constructor, so only SDK code builds update responses. The block size stays
            // the text the parser passed in, with no numeric parsing here.
            UpdateBlockSize = updateBlockSize;
            UpdateFlagSuccessful = updateFlagSuccessful;
            WriteSuccessful = writeSuccessful;
            CheckSumSuccessful = checkSumSuccessful;
            ActivateSuccessful = activateSuccessful;
            ResetDeviceSuccessful = resetDeviceSuccessful;
            // Stored as an int, not a bool, so values other than 0 and 1 pass through unchanged.
            IsUpdateMode = isUpdateMode;
        }

        /// <summary>
        /// Update block size.
        /// </summary>
        public string UpdateBlockSize { get; }


        /// <summary>
        /// Update flag successful.
        /// </summary>
        public bool UpdateFlagSuccessful { get; }


        /// <summary>
        /// Write successful.
        /// </summary>
        public bool WriteSuccessful { get; }


        /// <summary>
        /// Check sum successful.
        /// </summary>
        public bool CheckSumSuccessful { get; }


        /// <summary>
        /// Activate successful.
        /// </summary>
        public bool ActivateSuccessful { get; }


        /// <summary>
        /// Reset device successful.
        /// </summary>
        public bool ResetDeviceSuccessful { get; }


        /// <summary>
        /// Is update mode.
        /// </summary>
        public int IsUpdateMode { get; }


        /// <inheritdoc/>
        public bool Equals(UpdateResponse other)
        {
            // A null argument never equals an instance.
            if (other is null)
            {
                return false;
            }

            if (ReferenceEquals(this, other))
            {
                return true;
            }

            // Every status field must match, and the block size is compared ordinally with nulls
            // equal. The raw answer is not compared.
            return string.Equals(UpdateBlockSize, other.UpdateBlockSize) && UpdateFlagSuccessful == other.UpdateFlagSuccessful && WriteSuccessful == other.WriteSuccessful && CheckSumSuccessful == other.CheckSumSuccessful && ActivateSuccessful == other.ActivateSuccessful && ResetDeviceSuccessful == other.ResetDeviceSuccessful && IsUpdateMode == other.IsUpdateMode;
        }

        /// <inheritdoc/>
        public override bool Equals(object obj)
        {
            if (obj is null)
            {
                return false;
            }

            if (ReferenceEquals(this, obj))
            {
                return true;
            }

            // Requires the exact runtime type, so subclasses never equal a plain UpdateResponse.
            return obj.GetType() == GetType() && Equals((UpdateResponse)obj);
        }

        /// <inheritdoc/>
        public override int GetHashCode()
        {
            unchecked
            {
                // Seeds with zero, then folds each field in order with *397 and
                // XOR. Changing the order changes the hash values but not equality.
                var hashCode = UpdateBlockSize != null ? UpdateBlockSize.GetHashCode() : 0;
                hashCode = (hashCode * 397) ^ UpdateFlagSuccessful.GetHashCode();
                hashCode = (hashCode * 397) ^ WriteSuccessful.GetHashCode();
                hashCode = (hashCode * 397) ^ CheckSumSuccessful.GetHashCode();
                hashCode = (hashCode * 397) ^ ActivateSuccessful.GetHashCode();
                hashCode = (hashCode * 397) ^ ResetDeviceSuccessful.GetHashCode();
                // The int is XORed directly, since an int's hash is its own value.
                hashCode = (hashCode * 397) ^ IsUpdateMode;
                return hashCode;
            }
        }
    }
}
