/*
 * Holds a bitmap stream to be drawn in a display area, together with its start point inside that
 * area. The constructor takes the area's width and height as the largest image size accepted.
 * Assigning Bitmap reads and checks the stream's header, then rewinds the stream, so the stream
 * must be readable and seekable. Start rejects points that fall outside the area.
 */
using System;
using System.IO;
using Brimeto.Brasatec.Interfaces.Display;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Display
{
    /// <summary>
    /// Interface for accessing bitmap objects on a display.
    /// </summary>
    public class DisplayElementBitmap : IDisplayElementBitmap
    {
        private Point _start;
        private Stream _bitmap;
        private Rectangle _bounds;
        /// <summary/>
        public DisplayElementBitmap(Rectangle bounds)
        {
            // The size limits are fixed at construction from the bounds and never change
            // afterwards.
            MaxBitmapWidth = bounds.Width;
            MaxBitmapHeight = bounds.Height;
            Bounds = bounds;
            // Set through the property so the origin is checked against the bounds already stored.
            Start = new Point(0, 0);
        }
        /// <inheritdoc/>
        public Rectangle Bounds
        {
            get { return _bounds; }
            private set { _bounds = value; }
        }
        /// <inheritdoc/>
        public DisplayElementType Type
        {
            get { return DisplayElementType.Bitmap; }
        }
        /// <inheritdoc/>
        public int MaxBitmapWidth { get; private set; }
        /// <inheritdoc/>
        public int MaxBitmapHeight { get; private set; }
        private void CheckBitmapStream(Stream bitmap)
        {
            if (bitmap == null) throw new ArgumentNullException("Bitmap is null", "Bitmap");
            // 54 bytes is the 14-byte file header plus the 40-byte info header of a Windows
            // bitmap.
            var imgBuf = new byte[54];
            // Setting Position requires a seekable stream; a stream that cannot seek throws
            // NotSupportedException here.
            bitmap.Position = 0;
            //read bitmap header
            if (bitmap.Read(imgBuf, 0, imgBuf.Length) != imgBuf.Length)
            {
                throw new ArgumentException("Bitmap format is not supported", "Bitmap");
            }
            //check header ID
            if (imgBuf[0] != 0x42 || imgBuf[1] != 0x4D) //BM
            {
                throw new ArgumentException("Bitmap format is not supported", "Bitmap");
            }
            //get header size
            if (BitConverter.ToInt32(imgBuf, 0x0A) != imgBuf.Length)
            {
                throw new ArgumentException("Bitmap format is not supported", "Bitmap");
            }
            //get image size
            int imgWidth = BitConverter.ToInt32(imgBuf, 0x12);
            // A negative height marks top-down row order, so the limit is checked on the absolute
            // value: with MaxBitmapHeight 64, a height of -64 passes and -65 is rejected.
            int unsignedHeight = BitConverter.ToInt32(imgBuf, 0x16); //32bit Height can be negative
            int imgBits = BitConverter.ToInt16(imgBuf, 0x1C);
            int imgComp = BitConverter.ToInt32(imgBuf, 0x1E);
            //check image format
            switch (imgBits)
            {
                case 24://24 bit RGB
                case 32://32 bit RGBA
                    // Compression value 0 means uncompressed RGB pixel data.
                    if (imgComp != 0)
                    {
                        throw new ArgumentException("Bitmap format is not supported", "Bitmap");
                    }
                    if (Math.Abs(unsignedHeight) > MaxBitmapHeight)
                    {
                        throw new ArgumentOutOfRangeException("Bitmap", string.Format("Height value must not be greater than {0}.", MaxBitmapHeight));
                    }
                    if (imgWidth > MaxBitmapWidth)
                    {
                        throw new ArgumentOutOfRangeException("Bitmap", string.Format("Width value must not be greater than {0}.", MaxBitmapWidth));
                    }
                    break;
                default:
                    throw new ArgumentException("Bitmap format is not supported", "Bitmap");
            }
            // Rewinds the stream so whoever reads the stored stream starts at the file header.
            bitmap.Position = 0;


        }
        /// <inheritdoc/>
        public Stream Bitmap
        {

            get { return _bitmap; }
            set
            {
                CheckBitmapStream(value);
                // Stored only after the check passes, so a rejected stream leaves the previous
                // bitmap in place.
                _bitmap = value;
            }
        }
        /// <inheritdoc/>
        public Point Start
        {

            get { return _start; }
            set
            {
                if (value.X < Bounds.X)
                {
                    throw new ArgumentOutOfRangeException("Start",
                        string.Format("X value must be greater than {0}.", Bounds.X));
                }
                // With bounds at X 0 and width 128, X values from 0 to 127 are accepted.
                if (value.X > Bounds.Width - 1)
                {
                    throw new ArgumentOutOfRangeException("Start",
                        string.Format("X value must not be greater than {0}.", Bounds.Width));
                }
                if (value.Y < Bounds.Y)
                {
                    throw new ArgumentOutOfRangeException("Start",
                        string.Format("Y value must be greater than {0}.", Bounds.Y));
                }
                // Same rule for rows: with height 64, Y values up to 63 are accepted.
                if (value.Y > Bounds.Height - 1)
                {
                    throw new ArgumentOutOfRangeException("Start",
                        string.Format("Y value must not be greater than {0}.", Bounds.Height));
                }
                _start = value;
            }
        }

    }
}
