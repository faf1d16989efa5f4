/*
 * Byte function codes for file and folder operations, where no member takes 0x02 to 0x07 or 0x0B.
 */
namespace Brimeto.Core.FileTransfer
{
    /// <summary>
    /// Function Id
    /// </summary>
    internal enum FunctionId : byte
    {
        WriteFile       = 0x09,
        ReadFile        = 0x0A,
        MoveFile        = 0x0C,
        DeleteFile      = 0x0D,
        CreateFolder    = 0x0E,
        MoveFolder      = 0x0F,
        DeleteFolder    = 0x10,
        ListFolders     = 0x11,
        ListFiles       = 0x12,
        /// <summary>
        /// These are listed out of numeric order: CopyFolder is 0x08, below WriteFile, and CopyFile
        /// is 0x01.
        /// </summary>
        CopyFolder      = 0x08,
        CopyFile        = 0x01,
        ValidateFile    = 0x13,
        FileSize        = 0x14,
    }
}
