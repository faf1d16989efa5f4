/*
 * Gives access to a connected sensor's cameras and decodes H.264 frames, working through a vision
 * proxy that it gets from the interface proxy. The constructor requires a connected sensor. It
 * then creates an H.264 frame decoder if the proxy supplies one. The nested mapping table converts
 * camera identifiers between the public enum and the proxy enum. GetCamera keeps one adapter per
 * camera in a list, guarded by a lock. DecodeH264Frame decodes into a shared buffer while holding
 * a lock on the decoder, then wraps the pixels in an in-memory 32-bit BMP stream.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using CameraFeatures;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Vision.Bridge;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace Brimeto.Brasatec.DriverProxy.Vision.Bridge.Features.Vision
{
    public class BrasatecVision : Interfaces.Vision.IBrasatecVision, IBrasatecInterface
    {
        /// <summary>
        /// Null when the proxy could not create an H.264 decoder, and DecodeH264Frame then throws
        /// OperationNotSupportedException.
        /// </summary>
        private readonly IFrameDecoderProxy frameDecoder;

        /// <summary>
        /// Cache of adapters, one per requested camera info, and also the lock object that
        /// GetCamera uses.
        /// </summary>
        private readonly List<Interfaces.Vision.Camera.ICamera> proxyCameras = new List<Interfaces.Vision.Camera.ICamera>();

        private readonly IBrasatecVisionProxy brasatecVisionProxy;

        private readonly ProxySensor baseSensor;

        /// <summary>
        /// Output buffer shared by all decodes, starting at 4096*1024 = 4,194,304 bytes; it only
        /// ever grows, and it must be touched only while holding the lock on frameDecoder.
        /// </summary>
        private byte[] decodeOutBuffer = new byte[4096 * 1024];

        public BrasatecVision(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            this.baseSensor = proxySensor;
            // Fails before any proxy call if the sensor is not connected.
            if (this.baseSensor.ConnectionState != Connection.ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
            this.brasatecVisionProxy = IBrasatecVisionProxy.getBrasatecVision(interfaceProxy);
            this.frameDecoder = this.brasatecVisionProxy.CreateFrameDecoder(FrameDecoderTypeProxy.FDT_H264);
            if (this.frameDecoder != null)
            {
                // Initialised only when a decoder was actually created.
                this.frameDecoder.InitDecoder(4096, 4096);
            }
        }

        /// <summary>
        /// Makes sure the buffer holds width*height pixels at 4 bytes each and never shrinks it;
        /// for example, 1920x1080 needs 8,294,400 bytes, more than the initial 4,194,304, so a new
        /// array is allocated.
        /// </summary>
        private void UpdateDecodeBufferSize(int width, int height)
        {
            // each pixel consits of 4 colors (RGB0)
            if (decodeOutBuffer.Length < width * height * 4)
            {
                decodeOutBuffer = new byte[width * height * 4];
            }
        }

        public InterfaceType InterfaceType
        {
            get
            {
                return Interfaces.Vision.InterfaceTypeVision.Vision;
            }
        }

        /// <summary>
        /// An iterator, so the proxy is queried only when the caller starts enumerating; the
        /// finally block disposes the proxy enumerator even if the caller stops early.
        /// </summary>
        public IEnumerable<Interfaces.Vision.Camera.CameraInformation> ListAvailableCameras()
        {
            IEnumerator<CameraInformationProxy> enumerator = this.brasatecVisionProxy.listAvailableCameras().GetEnumerator();
            try
            {
                while (enumerator.MoveNext())
                {
                    yield return MappingTable<CameraInformationMap, Interfaces.Vision.Camera.CameraInformation, CameraInformationProxy>.Map.MapValueToKey(enumerator.Current);
                }
            }
            finally
            {
                enumerator.Dispose();
            }
        }

        public bool HasCamera(Interfaces.Vision.Camera.CameraInformation cameraInformation)
        {
            // The public camera info is mapped to its proxy value before the proxy is asked.
            return this.brasatecVisionProxy.hasCamera(MappingTable<CameraInformationMap, Interfaces.Vision.Camera.CameraInformation, CameraInformationProxy>.Map.MapKeyToValue(cameraInformation));
        }

        public Interfaces.Vision.Camera.ICamera GetCamera(Interfaces.Vision.Camera.CameraInformation cameraId)
        {
            Interfaces.Vision.Camera.ICamera result;
            // Checked again on every call because the connection can drop after construction.
            if (this.baseSensor.ConnectionState != Connection.ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
            // Holding the lock makes the lookup and the add one step, so concurrent callers asking
            // for the same camera get the same adapter.
            lock (proxyCameras)
            {
                if (this.proxyCameras.Any((x) => x.CameraInfo == cameraId))
                {
                    result = this.proxyCameras.Where((x) => x.CameraInfo == cameraId).First();
                }
                else
                {
                    var proxyCamera = new CameraAdapter(this.baseSensor, this.brasatecVisionProxy.getCamera(MappingTable<CameraInformationMap, Interfaces.Vision.Camera.CameraInformation, CameraInformationProxy>.Map.MapKeyToValue(cameraId)));
                    this.proxyCameras.Add(proxyCamera);
                    result = proxyCamera;
                }

            }
            return result;
        }

        /// <summary>
        /// Returns null when the decoder reports zero output bytes. width and height must describe
        /// the decoded frame, because ConvertToBmp copies width*height*4 bytes out of the shared
        /// buffer.
        /// </summary>
        public System.IO.Stream DecodeH264Frame(byte[] h264buffer, int width, int height)
        {
            if (this.frameDecoder == null)
            {
                throw new OperationNotSupportedException("DecodeH264Frame is not supported");
            }

            // Serialises decodes, since the decoder and decodeOutBuffer are shared; the returned
            // stream holds its own copy, so the buffer can be reused once the lock is released.
            lock (this.frameDecoder)
            {
                UpdateDecodeBufferSize(width, height);
                var size = this.frameDecoder.DecodeFrame(h264buffer, this.decodeOutBuffer);
                if (size == 0)
                {
                    return null;
                }
                return ConvertToBmp(width, height, this.decodeOutBuffer);
            }
        }

        #region ConversionHelperFunctions

        /// <summary>
        /// Pack=1 stops padding, so the marshalled size is 2+4+2+2+4 = 14 bytes, the BMP file
        /// header size.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, Pack = 1)]
        private struct BitmapFileHeader
        {
            public short FileType;
            public int FileSize;
            public short Reserved1;
            public short Reserved2;
            public int DataOffset;
        }

        /// <summary>
        /// Packed to 9*4 + 2*2 = 40 bytes, the size of the standard BMP info header.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, Pack=1)]
        private struct BitmapInfoHeader
        {
            public int HeaderSize;  
            public int Width;  
            public int Height;  
            public short Planes;  
        	public short BitCount;  
            public int Compression;  
            public int ImageSize;  
            public int XPixelsPerMeter;  
            public int YPixelsPerMeter;  
            public int ColorsUsed;
            public int ColorsImportant;
        }

        /// <summary>
        /// Builds a complete BMP in memory: the 14-byte file header, then the 40-byte info header,
        /// then the raw pixels, so DataOffset is 54; for 640x480 the image is 1,228,800 bytes and
        /// the file size is 1,228,854.
        /// </summary>
        private static System.IO.Stream ConvertToBmp(int width, int height, byte[] input)
        {
            var bfh = new BitmapFileHeader();
            var bih = new BitmapInfoHeader();

            byte[] bfhbits, bihbits, combined;
            GCHandle pinned;

            bfh.FileType = 0x4d42; // 'BM'
            // This stores the full file length: both headers plus the pixel data.
            bfh.FileSize = Marshal.SizeOf(typeof(BitmapFileHeader)) + Marshal.SizeOf(typeof(BitmapInfoHeader)) + width * height * 4;
            bfh.Reserved1 = 0;
            bfh.Reserved2 = 0;
            bfh.DataOffset = Marshal.SizeOf(typeof(BitmapFileHeader)) + Marshal.SizeOf(typeof(BitmapInfoHeader));

            bih.HeaderSize = Marshal.SizeOf(typeof(BitmapInfoHeader));
            bih.Width = width;
            // A negative height marks a top-down bitmap, so the first row in the buffer is shown
            // as the top row.
            bih.Height = -height;
            bih.Planes = 1;
            bih.BitCount = 32;
            // Zero means uncompressed RGB in the BMP format.
            bih.Compression = 0;
            bih.ImageSize = width * height * 4;
            bih.XPixelsPerMeter = 0;
            bih.YPixelsPerMeter = 0;
            bih.ColorsUsed = 0;
            bih.ColorsImportant = 0;

            bfhbits = new byte[Marshal.SizeOf(typeof(BitmapFileHeader))];
            // Pinning gives a fixed address, so StructureToPtr can write the struct bytes straight
            // into the managed array; the handle is freed right away.
            pinned = GCHandle.Alloc(bfhbits, GCHandleType.Pinned);
            Marshal.StructureToPtr(bfh, pinned.AddrOfPinnedObject(), true);
            pinned.Free();

            bihbits = new byte[Marshal.SizeOf(typeof(BitmapInfoHeader))];
            pinned = GCHandle.Alloc(bihbits, GCHandleType.Pinned);
            Marshal.StructureToPtr(bih, pinned.AddrOfPinnedObject(), true);
            pinned.Free();

            combined = new byte[bfhbits.Length + bihbits.Length + bih.ImageSize];
            System.Array.Copy(bfhbits, 0, combined, 0, bfhbits.Length);
            System.Array.Copy(bihbits, 0, combined, bfhbits.Length, bihbits.Length);
            // Copies only ImageSize bytes from the start of the buffer, which may be larger than
            // one frame.
            System.Array.Copy(input, 0, combined, bfhbits.Length + bihbits.Length, bih.ImageSize);

            // Read-only stream with publiclyVisible set, so callers can still reach the underlying
            // array through GetBuffer.
            var ms = new System.IO.MemoryStream(combined, 0, combined.Length, false, true);
            return ms;
        }
        #endregion

        /// <summary>
        /// Pairs each public camera value with its proxy counterpart; MapKeyToValue is used for
        /// calls into the proxy, and MapValueToKey turns proxy results back into public values.
        /// </summary>
        internal class CameraInformationMap : MappingTable<CameraInformationMap, Interfaces.Vision.Camera.CameraInformation, CameraInformationProxy>
        {
            protected override void Fill()
            {
                base.Add(Interfaces.Vision.Camera.CameraInformation.Default, CameraInformationProxy.CI_Default);
                base.Add(Interfaces.Vision.Camera.CameraInformation.Tele, CameraInformationProxy.CI_Tele);
                base.Add(Interfaces.Vision.Camera.CameraInformation.Measure, CameraInformationProxy.CI_Measure);
                base.Add(Interfaces.Vision.Camera.CameraInformation.Overview, CameraInformationProxy.CI_Overview);
                base.Add(Interfaces.Vision.Camera.CameraInformation.Plummet, CameraInformationProxy.CI_Plummet);
                base.Add(Interfaces.Vision.Camera.CameraInformation.Laser, CameraInformationProxy.CI_Laser);
            }
        }
    }
}
