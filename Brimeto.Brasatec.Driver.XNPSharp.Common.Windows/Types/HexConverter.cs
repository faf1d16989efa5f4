using System;
using System.Text;
using System.IO;

namespace Brimeto.Types
{
    /// <summary>
    /// Static helpers that turn bytes or streams into hex text and turn hex text back into bytes.
    /// </summary>
    internal class HexConverter
    {
        private HexConverter() { }

        public static bool IsHexString(string val)
        {
            return val.StartsWith("0x", StringComparison.OrdinalIgnoreCase);
        }



        public static string ToString(byte[] bytes)
        {
            // Uses a space separator and a "0x" prefix on every byte: {1, 15} gives "0x01 0x0f".
            return ToString(bytes, " ", "0x");
        }

        /// <summary>
        /// Convert byte array into a string of format '01 0f cd'
        /// </summary>
        /// <param name="bytes"> array of bytes to convert </param>
        /// <param name="index"> index of first symbol to convert </param>
        /// <param name="count"> size of array to convert </param>
        /// <returns> string without last space symbol </returns>
        public static string ToString(byte[] bytes, int index, int count)
        {
            // Uses no prefix: {1, 15, 205} gives "01 0f cd".
            return ToString(bytes, " ", string.Empty, index, count);
        }

        /// <summary>
        /// Convert the specified array of 8-bit unsigned integers to their equivalent 
        /// System.String representation that is encoded with hex-characters that are 
        /// separated by the given separator.
        /// </summary>
        /// <param name="bytes"> An array of 8-bit unsigned integers.
        /// </param>
        /// 
        /// <returns> A System.String of hex characters, delimited by the specified separator.
        /// If value is null or an empty array, System.String.Empty is returned.
        /// </returns>
        public static string ToString(byte[] bytes, string separator, string prefix)
        {
            if (null == bytes)
            {
                return string.Empty;
            }

            return ToString(bytes, separator, prefix, 0, bytes.Length);
        }





        /// <summary>
        /// Convert part of byte array into the string.
        /// </summary>
        /// <param name="bytes"> An array with 8-bit unsigned integers.</param>
        /// <param name="separator"> Separator that will be inserted between string representations 
        /// of each byte.</param>
        /// <param name="prefix"> Prefix that will be appended to every byte.
        /// </param>
        /// <returns> A System.String of hex characters, delimited by the specified separator</returns>
        /// <param name="index">Index of byte from what to start.</param>
        /// <param name="count">Number of bytes to take</param>
        public static string ToString(byte[] bytes, string separator, string prefix, int index, int count)
        {
            StringBuilder result;

            if ((bytes == null) || (bytes.Length == 0))
            {
                return string.Empty;
            }

            // When index plus count runs past the array, count is widened to the whole length. The
            // loop below still stops at the end of the array.
            if (index + count > bytes.Length)
            {
                count = bytes.Length;
            }

            // The capacity is exact for full output: 3 bytes with a "0x" prefix and a " "
            // separator give 3*4 + 2*1 = 14 characters.
            result = new StringBuilder(Math.Max(0, count * (2 + prefix.Length) + (count - 1) * separator.Length));
            int counter = 0;
            int start = index;

            while ((counter < count) && (start < bytes.Length))
            {
                byte value = bytes[start];
                // The separator goes only before entries after the first, so there is no trailing
                // separator.
                if (result.Length > 0)
                {
                    result.Append(separator);
                }
                // "x2" gives two lowercase digits with a leading zero: 10 gives "0a".
                result.Append(prefix + value.ToString("x2"));
                counter++;
                start++;
            }

            return result.ToString();
        }

        /// <summary>
        /// Convert all bytes of the stream into a string of format '01 0f cd'
        /// </summary>
        /// <param name="stream">Stream with bytes to convert. </param>
        /// <returns> string without last space symbol </returns>
        public static string ToString(Stream stream)
        {
            if ((stream == null) || (stream.Length == 0))
            {
                return string.Empty;
            }

            // The stream length is cast to int, so only streams that fit in an int are covered.
            return ToString(stream, " ", string.Empty, 0, (int)stream.Length);
        }

        /// <summary>
        /// Convert part of bytes from the stream into a string of format '0x01 0x0f 0xcd'
        /// </summary>
        /// <param name="stream">Stream with bytes to convert. </param>
        /// <returns> string without last space symbol </returns>
        public static string ToString(Stream stream, string separator, string prefix, int index, int count)
        {
            if ((stream == null) || (stream.Length == 0))
            {
                return string.Empty;
            }

            StringBuilder sb = new StringBuilder();
            int b, counter = 0;

            // Seek needs a seekable stream. Reading moves the stream position, and it is not
            // restored.
            stream.Seek(index, SeekOrigin.Begin);

            while (counter < count)
            {
                try
                {
                    b = stream.ReadByte();
                    // ReadByte returns -1 at the end of the stream, so fewer than count entries
                    // can come back.
                    if (b == -1)
                        break;

                    if (sb.Length > 0)
                    {
                        sb.Append(separator);
                    }
                    sb.Append(prefix + b.ToString("x2"));
                }
                catch (Exception)
                {
                    // Any read error ends the output. The text built so far is returned.
                    break;
                }
                counter++;
            }

            return sb.ToString();
        }

        /// <summary>
        /// Convert from a string format of '0x00 0x10 0x0f' into an array of bytes that the 
        /// string represent.
        /// </summary>
        /// <param name="input"> A input stream representation.
        /// </param>
        /// 
        /// <returns> An array of bytes
        /// </returns>
        public static byte[] GetBytes(string input)
        {
            // Splits on separators and on "0x". The first token decides which format the input is
            // read in.
            string[] hexVals = input.Split(new string[] { " ", "0x", ",", "-", "_" }, StringSplitOptions.RemoveEmptyEntries);

            if ((null != hexVals) && (hexVals.Length > 0))
            {
                // A first token longer than two characters means unseparated text. Then the tokens
                // are joined and read in pairs: "010fcd" gives {1, 15, 205}. With an odd length, the
                // last character is not read.
                if (hexVals[0].Length > 2)
                {
                    byte[] bytearray;
                    string hexval;
                    int index;

                    string joined = string.Concat(hexVals);
                    int size = joined.Length / 2;
                    bytearray = new byte[size];
                    index = 0;
                    do
                    {
                        hexval = joined.Substring(index * 2, 2);
                        bytearray[index] = Convert.ToByte(hexval, 16);
                        index++;
                    } while (index < size);

                    return bytearray;
                }
                else
                {
                    // Here each token is one byte: "0x01, 0x0f" gives {1, 15}. Convert.ToByte
                    // throws on a token above "ff" or on non-hex text.
                    byte[] ret = new byte[hexVals.Length];
                    int i = 0;

                    while (i < hexVals.Length)
                    {
                        ret[i] = Convert.ToByte(hexVals[i], 16);
                        i++;
                    }
                    return ret;
                }
            }
            // Null is returned when nothing is left after splitting, for example for "0x" or " ".
            return null;
        }


    }
}
