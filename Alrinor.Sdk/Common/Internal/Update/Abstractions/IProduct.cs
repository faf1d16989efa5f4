namespace Alrinor.Sdk.Common.Internal.Update.Abstractions
{
    using System.Collections.Generic;

    /// <summary>
    /// Describes a single product with its available versions.
    /// </summary>
    internal interface IProduct
    {
        /// <summary>
        /// Gets the <see cref="Serial"/> for matching it with the Yeti Device serial.
        /// </summary>
        Serial Serial { get; }

        /// <summary>
        /// Gets the versions for a possible update.
        /// </summary>
        IEnumerable<ProductVersion> Versions { get; }

        /// <summary>
        /// Gets or sets the identifier.
        /// </summary>
        string Identifier { get; set; }

        /// <summary>
        /// Gets or sets the name.
        /// </summary>
        string Name { get; set; }
    }
}
