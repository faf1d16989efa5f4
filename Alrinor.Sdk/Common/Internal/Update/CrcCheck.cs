namespace Alrinor.Sdk.Common.Internal.Update
{
    /// <summary>
    /// CRC-32 (polynomial 0x04C11DB7, reflected, final inversion) of firmware blocks.
    /// </summary>
    internal static class CrcCheck
    {
        private static readonly uint[] Table = CreateTable();

        internal static uint CalculateCrc32(byte[] data, int length, uint seed)
        {
            var crc = seed;
            for (var i = 0; i < length; i++)
            {
                crc = (crc >> 8) ^ Table[(crc ^ data[i]) & 0xFF];
            }
            return ~crc;
        }

        private static uint[] CreateTable()
        {
            var table = new uint[256];
            for (uint i = 0; i < 256; i++)
            {
                var value = i;
                for (var bit = 0; bit < 8; bit++)
                {
                    value = (value & 1) != 0 ? (value >> 1) ^ 0xEDB88320u : value >> 1;
                }
                table[i] = value;
            }
            return table;
        }
    }
}
