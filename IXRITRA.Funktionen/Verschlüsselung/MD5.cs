/*
 * Computes MD5 digests as 32-character uppercase hexadecimal strings, either of raw bytes or of a
 * string with an optional salt appended.
 */
using System;
using System.Security.Cryptography;
using System.Text;

namespace IXRITRA.Funktionen.Verschlüsselung
{
    public class MD5
    {
        public static string GetMd5Hash(string bezeichnung, string Salt = null)
        {
            if (Salt == null) Salt = string.Empty;

            UnicodeEncoding encodedData = new UnicodeEncoding();
            // UnicodeEncoding yields UTF-16 little-endian bytes, so the hash differs from one
            // computed over UTF-8 text. A null bezeichnung concatenates as an empty string.
            Byte[] PlainText = encodedData.GetBytes(bezeichnung + Salt);
            return GetMd5Hash(PlainText);
        }

        public static string GetMd5Hash(Byte[] b)
        {
            MD5CryptoServiceProvider cryptHandler = new MD5CryptoServiceProvider();
            Byte[] HashValue = cryptHandler.ComputeHash(b);
            String _MD5Value, _MD5Key = String.Empty;
            for (int i = 0; i <= HashValue.Length - 1; i++)
            {
                // X2 formats each of the 16 hash bytes as two uppercase hex digits; for example,
                // 10 becomes 0A.
                _MD5Value = HashValue[i].ToString("X2");
                if (_MD5Value.Length == 1)
                {
                    _MD5Value = "0" + _MD5Value;
                }
                _MD5Key = _MD5Key + _MD5Value;
            }
            return _MD5Key;
        }
    }
}
