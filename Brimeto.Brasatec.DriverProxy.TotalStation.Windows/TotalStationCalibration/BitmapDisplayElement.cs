/*
 * Wraps a display element proxy as a bitmap element whose start point and maximum size are read
 * from the proxy on each access, not cached. The private helpers turn an uncompressed 24- or
 * 32-bit BMP stream into a monochrome buffer. ReadBitmapData checks the 54-byte header against the
 * proxy's size limits and loads the pixel rows top-down. ConvertToMonochrome then packs those rows
 * into bytes that each hold eight vertical pixels of one column.
 */
using System;
using System.IO;
using System.Runtime;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.Display;

namespace TotalStationCalibration
{
	internal class BitmapDisplayElement : DisplayElementBase, IDisplayElementBitmap, IDisplayElement
	{
		private Stream bitmap;

		public Point Start
		{
			get
			{
				PointProxy startPoint = IDisplayElementProxy.getDisplayElementBitmap(ProxyObject).getStartPoint();
				return new Point(startPoint.X, startPoint.Y);
			}
			// The current point is fetched, its X and Y are replaced, and the result is handed
			// back through setStartPoint.
			set
			{
				PointProxy startPoint = IDisplayElementProxy.getDisplayElementBitmap(ProxyObject).getStartPoint();
				startPoint.X = value.X;
				startPoint.Y = value.Y;
				IDisplayElementProxy.getDisplayElementBitmap(ProxyObject).setStartPoint(startPoint);
			}
		}

		public int MaxBitmapWidth
		{
			get
			{
				return IDisplayElementProxy.getDisplayElementBitmap(ProxyObject).getMaxBitmapWidth();
			}
		}

		public int MaxBitmapHeight
		{
			get
			{
				return IDisplayElementProxy.getDisplayElementBitmap(ProxyObject).getMaxBitmapHeight();
			}
		}

		public Stream Bitmap
		{
			get
			{
				return bitmap;
			}
		}

		public BitmapDisplayElement(IDisplayElementProxy proxyObject)
			: base(proxyObject, DisplayElementType.Bitmap)
		{
		}

		private static byte[] ConvertBitmap(Stream bitmapStream, int threshold, int maxBitmapWidth, int maxBitmapHeight)
		{
			if (bitmapStream == null)
			{
				return null;
			}
			try
			{
				int bitmapWidth;
				int bitmapHeight;
				int stride;
				int bit;
				return ConvertToMonochrome(ReadBitmapData(bitmapStream, maxBitmapHeight, maxBitmapWidth, out bitmapWidth, out bitmapHeight, out stride, out bit), bitmapWidth, bitmapHeight, stride, bit, threshold);
			}
			catch
			{
				throw;
			}
		}

		private static byte[] ReadBitmapData(Stream bitmapStream, int maxBitmapHeight, int maxBitmapWidth, out int bitmapWidth, out int bitmapHeight, out int stride, out int bit)
		{
			byte[] result;
			try
			{
				if (bitmapStream == null)
				{
					throw new ArgumentNullException("Bitmap", "Bitmap is null");
				}
				// The header is the 14-byte file header plus the 40-byte info header; the offset
				// field must equal 54, so files with a palette or a larger header are rejected.
				byte[] header = new byte[54];
				bitmapStream.Position = 0L;
				if (bitmapStream.Read(header, 0, header.Length) != header.Length)
				{
					throw new ArgumentException("Bitmap format is not supported", "Bitmap");
				}
				int dataOffset = BitConverter.ToInt32(header, 10);
				if (dataOffset != header.Length)
				{
					throw new ArgumentException("Bitmap format is not supported", "Bitmap");
				}
				bitmapWidth = BitConverter.ToInt32(header, 18);
				int signedHeight = BitConverter.ToInt32(header, 22);
				bitmapHeight = Math.Abs(signedHeight);
				bit = BitConverter.ToInt16(header, 28);
				int compression = BitConverter.ToInt32(header, 30);
				// Each row is padded to a multiple of 4 bytes, e.g. width 10 at 24 bits: (240 +
				// 31) & -32 = 256 bits, and >> 3 gives 32 bytes.
				stride = ((bitmapWidth * bit + 31) & -32) >> 3;
				if (bit != 24 && bit != 32)
				{
					throw new ArgumentException("Bitmap format is not supported", "Bitmap");
				}
				if (compression != 0)
				{
					throw new ArgumentException("Bitmap format is not supported", "Bitmap");
				}
				if (bitmapHeight > maxBitmapHeight)
				{
					throw new ArgumentOutOfRangeException("Bitmap", string.Format("Height value must not be greater than {0}.", maxBitmapHeight));
				}
				if (bitmapWidth > maxBitmapWidth)
				{
					throw new ArgumentOutOfRangeException("Bitmap", string.Format("Width value must not be greater than {0}.", maxBitmapWidth));
				}
				bitmapStream.Position = 0L;
				int dataSize = (int)bitmapStream.Length - dataOffset;
				BitmapPixelDataReader reader = new BitmapPixelDataReader(bitmapStream, dataOffset, dataSize);
				byte[] data = new byte[dataSize];
				// A positive height means rows are stored bottom-up, so offsets run from the last
				// row back to 0 and the buffer ends up top-down; a negative height is already
				// top-down and is read in one piece.
				if (signedHeight >= 0)
				{
					for (int offset = (bitmapHeight - 1) * stride; offset >= 0; offset -= stride)
					{
						reader.Read(data, offset, stride);
					}
				}
				else
				{
					reader.Read(data, 0, dataSize);
				}
				result = data;
			}
			catch
			{
				// Out parameters must be assigned before the exception can leave the method.
				bitmapWidth = 0;
				bitmapHeight = 0;
				stride = 0;
				bit = 0;
				throw;
			}
			return result;
		}

		private static byte[] ConvertToMonochrome(byte[] rgbValues, int bmpWidth, int bmpHeight, int bmpStride, int bit, int threshold)
		{
			// Rows are grouped into pages of 8, e.g. height 20 gives 3 pages; each result byte
			// holds one column of a page, with bit 0 as its top row.
			int pageCount = bmpHeight + 7 >> 3;
			byte[] result = new byte[bmpWidth * pageCount];
			int rowStart = (bmpStride < 0) ? (-bmpStride * (bmpHeight - 1)) : 0;
			int pageOffset = 0;
			byte mask = 1;
			for (int y = 0; y < bmpHeight; y++)
			{
				int pixel = rowStart;
				for (int x = 0; x < bmpWidth; x++)
				{
					// Pixel bytes are in B, G, R order, and the weights 117 + 601 + 306 sum to
					// 1024, so >> 10 yields a luminance of 0–255; pixels darker than threshold set
					// the bit. For example, (0, 0, 255) gives 78030 >> 10 = 76.
					if (((rgbValues[pixel] * 117 + rgbValues[pixel + 1] * 601 + rgbValues[pixel + 2] * 306) >> 10) < threshold)
					{
						result[pageOffset + x] |= mask;
					}
					pixel += bit / 8;
				}
				rowStart += bmpStride;
				// After the 8th row of a page, output moves to the next page, so row 9 writes at
				// pageOffset = width with mask 2.
				if (mask == 128)
				{
					pageOffset += bmpWidth;
					mask = 1;
				}
				else
				{
					mask <<= 1;
				}
			}
			return result;
		}
	}
}
