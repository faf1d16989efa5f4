/*
 * Base for device responses that keeps the raw answer string. Its equality and hash depend on that
 * string alone, with an exact runtime type match. Subclasses that override Equals may compare
 * their parsed fields instead of this string.
 */
using System;
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
    /// <summary>
    /// Response base class.
    /// </summary>
    [ComVisible(true)]
    public abstract class ResponseBase : IResponse, IEquatable<ResponseBase>
    {
        /// <summary>Constructor.</summary>
        /// <param name="rawResponse">The raw response.</param>
        protected ResponseBase(string rawResponse)
        {
            RawResponse = rawResponse;
        }

        /// <summary>
        /// Raw device answer.
        /// </summary>
        protected string RawResponse { get; }

        /// <inheritdoc/>
        public bool Equals(ResponseBase other)
        {
            if (other is null)
            {
                return false;
            }

            if (ReferenceEquals(this, other))
            {
                return true;
            }

            // Static string.Equals compares ordinally and treats two nulls as equal.
            return string.Equals(RawResponse, other.RawResponse);
        }

        /// <inheritdoc/>
        public override string ToString()
        {
            // object.ToString gives the runtime type's full name, and the label follows it with no
            // separator.
            return base.ToString() + "Raw Response = " + RawResponse;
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

            return obj.GetType() == GetType() && Equals((ResponseBase)obj);
        }

        /// <inheritdoc/>
        public override int GetHashCode()
        {
            // A null raw answer hashes to 0, which agrees with the null-safe comparison above.
            return RawResponse != null ? RawResponse.GetHashCode() : 0;
        }
    }
}
