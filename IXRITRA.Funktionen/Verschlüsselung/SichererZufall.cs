/*
 * Draws uniform integers from one cryptographic random generator shared by all instances.
 * Rejection sampling ensures no value in the range is favoured.
 */
using System;
using System.Security.Cryptography;

namespace IXRITRA.Funktionen.Verschlüsselung
{
    internal class SichererZufall
    {
        private static readonly RandomNumberGenerator rng = RandomNumberGenerator.Create();

        public int Next()
        {
            return Next(0, int.MaxValue);
        }

        public int Next(int maxValue)
        {
            return Next(0, maxValue);
        }

        public int Next(int minValue, int maxValue)
        {
            // Empty or inverted ranges return minValue; for example, Next(0) returns 0.
            if (maxValue <= minValue)
                return minValue;

            uint range = (uint)(maxValue - minValue);
            // Example: a range of 10 gives limit 4294967295 - 5 = 4294967290. Raw values at or
            // above it are redrawn, which leaves an exact multiple of 10 possible values.
            uint limit = uint.MaxValue - (uint.MaxValue % range);
            byte[] bytes = new byte[4];
            uint value;
            do
            {
                rng.GetBytes(bytes);
                value = BitConverter.ToUInt32(bytes, 0);
            }
            while (value >= limit);

            return minValue + (int)(value % range);
        }
    }
}
