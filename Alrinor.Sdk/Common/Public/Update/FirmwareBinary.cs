/*
 * Holds a firmware image whose payload starts at Offset inside Data, and splits that payload into
 * blocks for an update. SetBlockSize must run first: it parses the block size and fixes
 * BlockCount, and enumeration throws while BlockSize is still zero. Each enumerator copies one
 * block per MoveNext and tags it with its absolute offset and a CRC32. Crc32 covers the whole
 * payload with the same seed.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Internal.Update;
using NLog;

namespace Alrinor.Sdk.Common.Public.Update
{
    [ComVisible(true)]
    public class FirmwareBinary : IEnumerable<UpdateChunk>
    {
        private class UpdateChunkEnumerator : IEnumerator<UpdateChunk>
        {
            private static readonly ILogger Logger = LogManager.GetCurrentClassLogger();
            private readonly FirmwareBinary _firmwareBinary;
            private readonly int _blockCount;

            /// <summary>
            /// Index of the next block to produce; it starts at zero, and Reset sets it back to
            /// zero.
            /// </summary>
            private int _currentBlock;

            internal UpdateChunkEnumerator(FirmwareBinary firmwareBinary)
            {
                _firmwareBinary = firmwareBinary;
                // The block count is read once here, so this enumerator keeps the count that was
                // current when it was created.
                _blockCount = firmwareBinary.BlockCount;
                Logger.Debug($"RealSize - {firmwareBinary.RealSize}, offset - {firmwareBinary.Offset}, block count - {_blockCount}");
            }

            public bool MoveNext()
            {
                if (_currentBlock >= _blockCount)
                {
                    return false;
                }

                // Worked case: Data of 14 bytes with Offset 4 gives RealSize 10, and BlockSize 4
                // gives BlockCount 3. Block 2 starts at 2*4+4 = 12, and its size is min(4,
                // 10-(12-4)) = 2, so the last chunk is short.
                var offset = _currentBlock * _firmwareBinary.BlockSize + _firmwareBinary.Offset;
                var blockSize = Math.Min(_firmwareBinary.BlockSize, _firmwareBinary.RealSize - (offset - _firmwareBinary.Offset));
                var chunk = new byte[blockSize];
                Array.Copy(_firmwareBinary.Data, offset, chunk, 0, chunk.Length);
                var blockCrc = CrcCheck.CalculateCrc32(chunk, chunk.Length, uint.MaxValue);
                // The chunk's offset is an absolute index into Data, header bytes included, not a
                // position within the payload.
                Current = new UpdateChunk(chunk, offset, blockCrc);
                _currentBlock++;
                Logger.Debug($"Moving next to block {_currentBlock} / {_blockCount} of size {blockSize}");
                return true;
            }

            public void Reset()
            {
                _currentBlock = 0;
            }

            public UpdateChunk Current { get; private set; }

            object IEnumerator.Current => Current;

            public void Dispose()
            {
            }
        }

        internal FirmwareBinary(int orderNumber, string command, int offset, byte[] data)
        {
            OrderNumber = orderNumber;
            Command = command;
            Offset = offset;
            Data = data;
            // RealSize counts only the bytes after the header at Offset.
            RealSize = Data.Length - Offset;
            RealSizeString = $"{RealSize:X}";
        }

        public int RealSize { get; }

        public int OrderNumber { get; }

        public string Command { get; }

        public int Offset { get; }

        public byte[] Data { get; }

        public string RealSizeString { get; }

        public int BlockSize { get; private set; }

        internal void SetBlockSize(string responseChunk)
        {
            // The response is read as base 16, so "100" gives 256; text that is not hex makes
            // Convert.ToInt32 throw.
            var blockSize = Convert.ToInt32(responseChunk, 16);
            BlockSize = blockSize;

            // Rounding up counts a partial final block, so 10 bytes in blocks of 4 gives 3 blocks.
            BlockCount = (int)Math.Ceiling((double) RealSize / BlockSize);
        }

        public int BlockCount { get; private set; }

        public string Crc32
        {
            get
            {
                // Each read of the property copies the payload again and recomputes its CRC.
                var firmware = new byte[RealSize];
                Array.Copy(Data, Offset, firmware, 0, RealSize);

                var hex = CrcCheck.CalculateCrc32(firmware, firmware.Length, uint.MaxValue);
                var hexString = $"{hex:X}";
                return hexString;
            }
        }

        public IEnumerator<UpdateChunk> GetEnumerator()
        {
            // BlockSize stays zero until SetBlockSize has run, and a zero size cannot split the
            // payload into blocks.
            if (BlockSize == 0)
            {
                throw new InvalidOperationException("Set BlocKCount first");
            }

            IEnumerator<UpdateChunk> updateChunkEnumerator = new UpdateChunkEnumerator(this);
            return updateChunkEnumerator;
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            var enumerator = GetEnumerator();
            return enumerator;
        }
    }
}
