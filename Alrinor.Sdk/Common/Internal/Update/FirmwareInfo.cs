namespace Alrinor.Sdk.Common.Internal.Update
{
    using System;
    using System.Collections.Generic;
    using Abstractions;

    // The update server's description of the firmware it offers (update.json): products with their
    // serial range, versions and components.

    internal class FirmwareInfo
    {
        public FirmwareProduct[] Products { get; set; }
    }

    internal class FirmwareBrand
    {
        public string Identifier { get; set; }
    }

    internal class FirmwareProduct : IProduct
    {
        public string Identifier { get; set; }

        public string Name { get; set; }

        public FirmwareBrand Brand { get; set; }

        public Serial Serial { get; set; }

        public ProductVersion[] Versions { get; set; }

        public FirmwareComponent[] Components { get; set; }

        IEnumerable<ProductVersion> IProduct.Versions => Versions;
    }

    internal class FirmwareComponent : IProduct
    {
        public string Identifier { get; set; }

        public string Name { get; set; }

        public string VersionCommand { get; set; }

        public string SerialCommand { get; set; }

        public Serial Serial { get; set; }

        public ProductVersion[] Versions { get; set; }

        IEnumerable<ProductVersion> IProduct.Versions => Versions;
    }

    internal class ProductVersion
    {
        public string Identifier { get; set; }

        /// <summary>
        /// Identifier of the version that follows this one, or null.
        /// </summary>
        public string Next { get; set; }

        public string Url { get; set; }

        public long FileSize { get; set; }

        /// <summary>
        /// MD5 of the file, Base64.
        /// </summary>
        public string Md5Chksum { get; set; }
    }

    /// <summary>
    /// The range of serial numbers that a product's firmware fits.
    /// </summary>
    internal class Serial
    {
        public string From { get; set; }

        public string To { get; set; }

        /// <summary>
        /// True when From &lt;= serial &lt;= To; numbers compare by value, other text by ordinal.
        /// </summary>
        internal bool InRange(string serial)
        {
            if (serial == null)
            {
                return false;
            }
            return Compare(From, serial) <= 0 && Compare(serial, To) <= 0;
        }

        private static int Compare(string a, string b)
        {
            if (decimal.TryParse(a, out var numberA) && decimal.TryParse(b, out var numberB))
            {
                return numberA.CompareTo(numberB);
            }
            return string.CompareOrdinal(a, b);
        }
    }
}
