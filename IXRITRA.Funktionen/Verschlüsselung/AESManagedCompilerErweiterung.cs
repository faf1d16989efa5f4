/*
 * Adds async encrypt and decrypt helpers to AesManaged. Each runs a whole stream through a
 * CryptoStream using the instance's current Key and IV and returns the result in a new
 * MemoryStream rewound to position 0. To round-trip, both directions must use the same Key, IV,
 * mode and padding. The caller owns the returned stream.
 */
using System;
using System.Security.Cryptography;
using System.IO;
using System.Threading.Tasks;

namespace IXRITRA.Funktionen.Verschlüsselung
{
    public static class AESManagedCompilerErweiterung
    {
        public static async Task<MemoryStream> EntschlüsselAsync(this AesManaged aesAlg, Stream EingabeStream)
        {
            ICryptoTransform decryptor = aesAlg.CreateDecryptor(aesAlg.Key, aesAlg.IV);
            // Disposing the CryptoStream also closes EingabeStream, so the input cannot be reused
            // afterwards.
            using (CryptoStream cs = new CryptoStream(EingabeStream, decryptor, CryptoStreamMode.Read))
            {
                MemoryStream ziel = new MemoryStream();
                await cs.CopyToAsync(ziel);
                ziel.Position = 0;
                return ziel;
            }
        }

        public static async Task<MemoryStream> VerschlüsselAsync(this AesManaged aesAlg, Stream EingabeStream)
        {
            ICryptoTransform encryptor = aesAlg.CreateEncryptor(aesAlg.Key, aesAlg.IV);
            MemoryStream msEncrypt = new MemoryStream();
            CryptoStream csEncrypt = new CryptoStream(msEncrypt, encryptor, CryptoStreamMode.Write);
            await EingabeStream.CopyToAsync(csEncrypt);

            // Writes the last padded block; without it the output would lack the final block. The
            // CryptoStream is left undisposed so that msEncrypt stays open for the caller.
            csEncrypt.FlushFinalBlock();
            msEncrypt.Position = 0;

            return msEncrypt;
        }
    }
}
