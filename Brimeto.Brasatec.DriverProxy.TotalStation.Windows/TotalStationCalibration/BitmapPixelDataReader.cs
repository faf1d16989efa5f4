using System;
using System.IO;

namespace TotalStationCalibration
{
    /// <summary>
    /// Reads the pixel data of a bitmap stream: a window of the stream that starts at the data
    /// offset and holds the given number of bytes, read front to back.
    /// </summary>
    internal class BitmapPixelDataReader
    {
        private readonly Stream stream;
        private int remaining;

        public BitmapPixelDataReader(Stream stream, int start, int length)
        {
            this.stream = stream;
            this.stream.Position = start;
            this.remaining = length;
        }

        /// <summary>
        /// Fills buffer[offset..offset+count) from the window; fails when the window or the
        /// stream ends first.
        /// </summary>
        public void Read(byte[] buffer, int offset, int count)
        {
            if (count > remaining)
                throw new EndOfStreamException();
            while (count > 0)
            {
                int read = stream.Read(buffer, offset, count);
                if (read <= 0)
                    throw new EndOfStreamException();
                offset += read;
                count -= read;
                remaining -= read;
            }
        }
    }
}
