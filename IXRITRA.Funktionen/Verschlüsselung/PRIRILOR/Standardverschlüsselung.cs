/*
 * Provides symmetric string encryption with a key derived by MD5 from a fixed string in the code,
 * plus random token and password generators. Verschlüsseln produces Base64 of a fresh random IV
 * followed by the ciphertext, and Entschlüsseln reads that layout back. Entschlüsseln returns its
 * input unchanged when it is not Base64, or when decryption fails and the text does not end in
 * '='. Plain and encrypted values can therefore go through the same call.
 */
using System;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using System.IO;

namespace IXRITRA.Funktionen.Verschlüsselung.PRIRILOR
{
    public class Standardverschlüsselung
    {
        public static string TokenGenerieren()
        {
            // Returns a new random Guid in its default 36-character hyphenated form.
            var t = Guid.NewGuid().ToString();  
            return t;
        }


        /// <summary>
        /// Erzeugt aus der Eingabe mithilfe von RijndaelManaged eine Chiffre
        /// </summary>
        /// <param name="Text">Der zu verschlüsselnde Text</param>
        public static string Verschlüsseln(string Text)
        {
            // A null Text throws here; an empty one returns empty without encryption.
            if (Text.Length > 0)
            {
                string Ret = string.Empty;

                System.Security.Cryptography.RijndaelManaged rijndael = new RijndaelManaged();
                System.Security.Cryptography.MD5CryptoServiceProvider md5 = new MD5CryptoServiceProvider();

                // MD5 gives 16 bytes, so the Rijndael key is 128 bits, and every call derives the
                // same key.
                byte[] Key = md5.ComputeHash(Encoding.UTF8.GetBytes("<VERSCHLUESSELUNGS_SCHLUESSEL>"));
                md5.Clear();
                rijndael.Key = Key;

                // A new IV for each call makes equal plaintexts encrypt differently. It is written
                // in clear before the ciphertext so that Entschlüsseln can recover it.
                rijndael.GenerateIV();

                byte[] IV = rijndael.IV;

                MemoryStream memStream = new MemoryStream();
                memStream.Write(IV, 0, IV.Length);

                CryptoStream cryptoStream = new CryptoStream(memStream, rijndael.CreateEncryptor(), CryptoStreamMode.Write);

                byte[] inputArray = Encoding.UTF8.GetBytes(Text);
                cryptoStream.Write(inputArray, 0, inputArray.Length);
                cryptoStream.FlushFinalBlock();

                // Example: 'abc' is 3 UTF-8 bytes, padded to one 16-byte block under the default
                // PKCS7 padding. With the 16-byte IV that gives 32 bytes and 44 Base64 characters.
                byte[] res = memStream.ToArray();
                Ret = Convert.ToBase64String(res);

                cryptoStream.Close();
                rijndael.Clear();

                return Ret;
            }
            else
                return string.Empty;
        }

        /// <summary>
        /// Entschlüsselt die Eingabe, sofern es sich um eine Chiffre handelt, mithilfe von RijndaelManaged
        /// </summary>
        /// <param name="Text">Die zu entschlüsselnde Chiffre</param>
        public static string Entschlüsseln(string Text)
        {
            if (Text.Length > 0)
            {
                byte[] encdata = null;
                if (IsBase64(Text, ref encdata))
                {
                    try
                    {
                        string Ret = string.Empty;

                        RijndaelManaged rijndael = new RijndaelManaged();

                        // Length of the IV prefix written by Verschlüsseln, equal to the default
                        // 16-byte block size.
                        int HASHLENGTH = 16;

                        MD5CryptoServiceProvider md5 = new MD5CryptoServiceProvider();
                        byte[] Key = md5.ComputeHash(Encoding.UTF8.GetBytes("<VERSCHLUESSELUNGS_SCHLUESSEL>"));
                        md5.Clear();

                        MemoryStream memStream = new MemoryStream(encdata);

                        // Get the initialization vector from the encrypted stream
                        byte[] IV = new byte[HASHLENGTH];

                        memStream.Read(IV, 0, HASHLENGTH);
                        rijndael.IV = IV;
                        rijndael.Key = Key;

                        CryptoStream cryptoStream = new CryptoStream(memStream, rijndael.CreateDecryptor(), CryptoStreamMode.Read);

                        // Ciphertext length plus one byte, since the decrypted text is never
                        // longer than the ciphertext. Only the outBytecount bytes returned by Read
                        // are decoded.
                        byte[] DArray = new byte[memStream.Length - HASHLENGTH + 1];
                        int outBytecount = cryptoStream.Read(DArray, 0, DArray.Length);

                        Ret = Encoding.UTF8.GetString(DArray, 0, outBytecount);

                        cryptoStream.Close();
                        rijndael.Clear();

                        return Ret;
                    }
                    catch (Exception e)
                    {
                        // Failures are rethrown only for text ending in '='; any other failure
                        // returns the input. Example: 'Test' is valid Base64 of 3 bytes, so the
                        // buffer size 3 - 16 + 1 is negative, the allocation throws, and 'Test'
                        // comes back unchanged.
                        if (Text.EndsWith("="))
                            throw e;

                        return Text;
                    }
                }
                else
                    return Text;
            }
            else
                return string.Empty;
        }

        private static bool IsBase64(string base64String, ref byte[] encdata)
        {
            // Rejects lengths that are not a multiple of 4 after removing spaces, before
            // attempting the decode. encdata is set only when decoding succeeds.
            if ((base64String.Replace(" ", "").Length % 4) != 0)
                return false;

            try
            {
                encdata = Convert.FromBase64String(base64String);
                return true;
            }
            catch (FormatException)
            {
                return false;
            }
        }


        public static string KennwortGenerator(int Länge)
        {
            using (RNGCryptoServiceProvider rng = new RNGCryptoServiceProvider())
            {
                // Range(33, 94) yields codes 33 to 126, the 94 printable ASCII characters without
                // the space.
                char[] chars = Enumerable.Range(33, 94).ToArray().Select(a => Convert.ToChar(a)).ToArray();
                var _stringChars = new string(chars);

                // Holds one cryptographically random byte per character index, plus one.
                // Characters are ordered by the byte drawn for their own index, and equal bytes
                // keep ascending order because OrderBy is stable. Take(Länge) returns at most 94
                // characters, and an empty string for Länge 0 or less.
                byte[] random = new byte[_stringChars.Length + 1];
                rng.GetBytes(random);

                char[] c = _stringChars
                           .Select(s => new d<char, byte>(s, random[_stringChars.IndexOf(s)]))
                           .OrderBy(k => k.o)
                           .Select(k => k.c)
                           .Take(Länge)
                           .ToArray();

                return new string(c);
            }
        }


    }
}
