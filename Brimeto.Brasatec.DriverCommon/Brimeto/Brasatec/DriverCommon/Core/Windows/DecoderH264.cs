using System;
using System.IO;
using System.Runtime.InteropServices;
using Native;

namespace Brimeto.Brasatec.DriverCommon.Core.Windows
{
    /// <summary>
    /// Owns one native decoder handle and one unmanaged output buffer. Frames are returned as
    /// in-memory 32-bit BMP files.
    /// </summary>
    public class DecoderH264
    {
        /// <summary>
        /// The BITMAPFILEHEADER structure contains information about the type, size, and layout of a device-independent bitmap (DIB) file.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, Pack = 1)]
        private struct BitmapFileHeader
        {
            public short FileType;
            public int FileSize;
            public short Reserved1;
            public short Reserved2;
            public int OffBits;
        }

        /// <summary>
        /// The BITMAPINFOHEADER structure contains information about the dimensions and color format of a device-independent bitmap (DIB).
        /// </summary>
        [StructLayout(LayoutKind.Sequential, Pack = 1)]
        private struct BitmapInfoHeader
        {
            public int Size;
            public int Width;
            public int Height;
            public short Planes;
            public short BitCount;
            public int Compression;
            public int SizeImage;
            public int XPelsPerMeter;
            public int YPelsPerMeter;
            public int ClrUsed;
            public int ClrImportant;
        }

        // Memory for our frame data
        nint _frameBuffer = Marshal.AllocHGlobal(2000000);
        int _frameBufferSize = 2000000;

        // Handle to decoder - used by decoder DLL
        nint _hDecoder = new IntPtr(0);

        int _width = 0;
        int _height = 0;

        /// <summary>
        /// Method for closing the connection to the open decoder from the decoder DLL.
        /// </summary>
        ~DecoderH264()
        {
            CloseDecoder();
            Marshal.FreeHGlobal(_frameBuffer);
        }

        /// <summary>
        /// Method for initializing the decoder.  Should be called successfully before used to decode images.
        /// </summary>
        public void InitDecoder(int width, int height)
        {
            _width = width;
            _height = height;
            // Any previous decoder is released before a new handle is written into the same field.
            CloseDecoder();
            int needed = width * height * 4;
            if (needed > _frameBufferSize)
            {
                _frameBuffer = Marshal.ReAllocHGlobal(_frameBuffer, (nint)needed);
                _frameBufferSize = needed;
            }
            int ret = NativeDecoder.InitDecoderWithSize(ref _hDecoder, width, height);

            // Only -1 to -4 are treated as failures. Any other return value is accepted as
            // success.
            switch (ret)
            {
                case -4:
                    throw new Exception("Decoder initiation failed allocate frame");
                case -3:
                    throw new Exception("Decoder initiation failed allocate rgb frame");
                case -2:
                    throw new Exception("Decoder initiation failed to open codec");
                case -1:
                    throw new Exception("Decoder initiation failed to find codec");
            }
        }

        /// <summary>
        /// Method for closing the connection to the open decoder from the decoder DLL.
        /// </summary>
        public void CloseDecoder()
        {
            // A zero handle means no decoder is open, so closing twice is harmless.
            if (_hDecoder != 0)
            {
                NativeDecoder.CloseDecoder(_hDecoder);
            }

            _hDecoder = new IntPtr(0);
        }

        /// <summary>
        /// Method for pushing compressed h264 data to the frame decoder,
        /// and returning the decoded Stream once a full frame is decoded.
        /// PushData should be successfully called once per frame to decode
        /// the stream properly.
        /// </summary>
        /// <param name="data">Frame data buffer</param>
        /// <returns>Result</returns>
        public Stream PushData(byte[] data)
        {
            int decodedSize = 0;
            // Native errors are swallowed inside DecodeFrame and leave decodedSize at 0, so this
            // returns null both for a failure and for a frame that is still incomplete.
            this.DecodeFrame(data, data.Length, ref decodedSize, _frameBuffer);

            if (decodedSize <= 0)
                return null;

            // The size given to InitDecoder is used, not a size reported by the decoder.
            var stream = AsBitmapSource(_width, _height, _frameBuffer);
            return stream;
        }

        /// <summary>
        /// Method for getting the decoded frame as a Stream.
        /// </summary>
        /// <param name="width">The width of the decoded frame.</param>
        /// <param name="height">The height of the decoded frame.</param>
        /// <param name="input">The frame as a pointer.</param>
        /// <returns>The frame as Stream.</returns>
        private static Stream AsBitmapSource(int width, int height, nint input)
        {
            BitmapFileHeader bmfh = new BitmapFileHeader();
            BitmapInfoHeader bmi = new BitmapInfoHeader();
            byte[] fileHeaderBuffer;
            byte[] infoHeaderBuffer;

            bmfh.FileType = 0x4D42;  // "BM"=0x4d42
            // FileSize holds only the 14-byte header size, not the total file length.
            bmfh.FileSize = Marshal.SizeOf(bmfh);
            bmfh.Reserved1 = 0;
            bmfh.Reserved2 = 0;
            // The pixels start right after both headers: 14 + 40 = 54 bytes with Pack = 1.
            bmfh.OffBits = Marshal.SizeOf(bmfh) + Marshal.SizeOf(bmi);

            int sizeNeeded = (width * height * 4);
            bmi.Size = Marshal.SizeOf(bmi);
            bmi.Width = width;
            // A negative height marks the bitmap as top-down, so the first row in the buffer is
            // the top row.
            bmi.Height = -height;
            bmi.Planes = 1;
            bmi.BitCount = 32;
            bmi.Compression = 0;
            bmi.SizeImage = sizeNeeded;
            bmi.XPelsPerMeter = 0;
            bmi.YPelsPerMeter = 0;
            bmi.ClrUsed = 0;
            bmi.ClrImportant = 0;
            fileHeaderBuffer = new byte[Marshal.SizeOf(bmfh)];

            GCHandle hFileHeader = GCHandle.Alloc(fileHeaderBuffer, GCHandleType.Pinned);

            Marshal.StructureToPtr(bmfh, hFileHeader.AddrOfPinnedObject(), true);
            hFileHeader.Free();

            infoHeaderBuffer = new byte[Marshal.SizeOf(bmi)];
            GCHandle hInfoHeader = GCHandle.Alloc(infoHeaderBuffer, GCHandleType.Pinned);
            Marshal.StructureToPtr(bmi, hInfoHeader.AddrOfPinnedObject(), true);
            hInfoHeader.Free();

            // For example, a 640x480 frame gives 54 + 1,228,800 = 1,228,854 bytes.
            byte[] rgbArray = new byte[fileHeaderBuffer.Length + infoHeaderBuffer.Length + bmi.SizeImage];
            Array.Copy(fileHeaderBuffer, 0, rgbArray, 0, fileHeaderBuffer.Length);
            Array.Copy(infoHeaderBuffer, 0, rgbArray, fileHeaderBuffer.Length, infoHeaderBuffer.Length);
            Marshal.Copy(input, rgbArray, fileHeaderBuffer.Length + infoHeaderBuffer.Length, bmi.SizeImage); // bmi.SizeImage is the RGBA data!

            // The stream is read-only, and its buffer stays publicly visible through GetBuffer.
            return new MemoryStream(rgbArray, 0, rgbArray.Length, false, true);
        }

        /// <summary>
        /// Method for decoding frame data using the opened decoder.
        /// </summary>
        /// <param name="nextFrame">Data buffer for next frame.</param>
        /// <param name="size">Byte array size.</param>
        /// <param name="bytesRead">Decoded size.</param>
        private void DecodeFrame(byte[] nextFrame, int size, ref int bytesRead, nint ptr)
        {
            // Decode data
            try
            {
                // Any exception from the native call, including a missing DLL, is ignored.
                NativeDecoder.DecodeFrame(_hDecoder, nextFrame, size, ref bytesRead, ptr);
            }
            catch
            {
                // Ignore
            }
        }
    }
}
