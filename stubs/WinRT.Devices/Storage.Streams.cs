// Stand-in for Windows.Storage.Streams.IBuffer (WinRT) and the framework's WinRT buffer interop
// (AsBuffer / ToArray): a buffer is a plain byte array here.
using System;
using Windows.Storage.Streams;

namespace Windows.Storage.Streams
{
    public interface IBuffer
    {
        uint Capacity { get; }
        uint Length { get; set; }
    }

    internal sealed class ArrayBuffer : IBuffer
    {
        internal readonly byte[] Data;

        internal ArrayBuffer(byte[] data)
        {
            Data = data ?? new byte[0];
            Length = (uint)Data.Length;
        }

        public uint Capacity => (uint)Data.Length;
        public uint Length { get; set; }
    }
}

namespace System.Runtime.InteropServices.WindowsRuntime
{
    public static class WindowsRuntimeBufferExtensions
    {
        public static IBuffer AsBuffer(this byte[] source)
        {
            return new ArrayBuffer(source);
        }

        public static byte[] ToArray(this IBuffer source)
        {
            if (source == null)
            {
                throw new ArgumentNullException(nameof(source));
            }
            var data = ((ArrayBuffer)source).Data;
            var result = new byte[source.Length];
            Array.Copy(data, result, result.Length);
            return result;
        }
    }
}
