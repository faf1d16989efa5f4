/*
 * P/Invoke entry points into the native H264 decoder DLL, which is found by file name through the
 * standard Windows DLL search, including Path.
 */
using System.Runtime.InteropServices;

namespace Native
{
    /// <summary>
    /// Entry points of the native H264 decoder library.
    /// </summary>
    internal class NativeDecoder
    {
        private const string DecoderDll = "DecoderDLL.dll";

        /// <summary>
        /// Decodes into the caller's buffer at ptr; callers treat outSize at or below zero as no
        /// finished frame.
        /// </summary>
        [DllImport(DecoderDll, EntryPoint = "decodeFrame", CharSet = CharSet.Auto, SetLastError = true)]
        internal static extern void DecodeFrame(nint hDecoder, byte[] nextFrame, int size, ref int outSize, nint ptr);

        [DllImport(DecoderDll, EntryPoint = "closeDecoder", CharSet = CharSet.Auto, SetLastError = true)]
        internal static extern void CloseDecoder(nint hDecoder);

        /// <summary>
        /// Writes the new handle through hDecoder; negative results are failures the caller turns
        /// into exceptions.
        /// </summary>
        [DllImport(DecoderDll, EntryPoint = "initDecoderWithSize", CharSet = CharSet.Auto, SetLastError = true)]
        internal static extern int InitDecoderWithSize(ref nint hDecoder, int width, int height);
    }
}
