using System;
using System.Collections.Generic;
using System.Globalization;

namespace Brimeto.Types
{
    internal class NumericHelper
    {
        /// <summary>
        /// Try to read numeric value from string 
        /// string should start with "0x" to indicate hexadecimal type
        /// </summary>
        /// <param name="val"> input string </param>
        /// <param name="outValue"> receives the parsed value </param>
        /// <returns> true if parced value if correct numeric value </returns>
        public static bool TryReadValue(string val, ref int outValue)
        {
            if (!string.IsNullOrEmpty(val))
            {
                // Leading ';', ' ', '=', quote and apostrophe characters are dropped so text taken
                // from an assignment, such as "= 0x1F", still parses. Trailing characters are kept
                // and fail the parse.
                string v = val.TrimStart(new char[] { ';', ' ', '=', '\'', '"' });

                NumberStyles ns = NumberStyles.Any;
                if (v.StartsWith("0x", StringComparison.OrdinalIgnoreCase))
                {
                    // HexNumber does not accept a "0x" prefix, so it is cut off first: "0x1F"
                    // reads as 31.
                    ns = NumberStyles.HexNumber;
                    v = v.Remove(0, 2);
                }

                try 
                {
                    // When parsing fails, outValue keeps the value it had before the call.
                    outValue = int.Parse(v, ns);
                    return true;
                }
                catch (Exception) { }
            }
            return false;
        }
    }
}
