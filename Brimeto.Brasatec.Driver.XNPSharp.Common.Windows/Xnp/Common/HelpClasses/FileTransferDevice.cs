using System;
using System.Collections.Generic;
using System.IO;
using Brimeto.Core.Battery;
using Brimeto.Core.FileTransfer;
using Brimeto.Types;
using Brimeto.Core.Supervisor;
using Brimeto.Core.WirelessNetworking;
using Brimeto.Xnp.Wrapper;
using Brimeto.Xnp.Common.Models;

namespace Brimeto.Xnp.Common.HelpClasses
{
    /// <summary>
    /// Wraps list, upload, download and delete requests to a device handler; every failed request
    /// is turned into an Exception.
    /// </summary>
    internal class FileTransferDevice
    {
        #region Private Members & Constructors

        private readonly IXnpDeviceHandler m_deviceHandler;

        public FileTransferDevice(IXnpDeviceHandler device)
        {
            m_deviceHandler = device;
        }

        #endregion
        #region Accessors (Properties)

        #endregion
        #region Public Methods
        #endregion
        #region Private Methods
        void Log(string message)
        {
        }
        #endregion
        #region Public Methods
        #endregion

        /// <summary>
        /// List all the files in the specified folder at the specified location.
        /// </summary>
        /// <param name="fileArea">The file system location</param>
        /// <param name="folder">The folder to list the files from</param>
        /// <param name="fileList">The list to be filled with the file names</param>
        public void ListFiles(FileArea fileArea, string folder, List<string> fileList)
        {
            if (m_deviceHandler == null)
            {
                throw new Exception("No valid/registered device handler present for selected device.");
            }
            // Any request failure throws; names are appended to the caller's list without clearing
            // it first.
            ListFiles_Request request = new ListFiles_Request(fileArea, (TStringA)folder);
            IRequestInfo requestInfo = null;
            ListFiles_Response response;
            requestInfo = m_deviceHandler.SendRequest<ListFiles_Response>(request, out response);
            if (!requestInfo.IsOk)
            {
                throw new Exception("ListFiles: FileOpen_Request failed " + requestInfo?.ToString());
            }
            //iterate through all file names
            TStringA[] fileNames = response.Files;
            for (int indx = 0; indx < fileNames.Length; indx++)
            {
                TStringA fileName = fileNames[indx];
                fileList.Add((string)fileName);
            }
        }
        /// <summary>
        /// List all the folders of the device
        /// </summary>
        /// <param name="folderList">The list to be filled with folder names</param>
        public void ListFolders(FileArea fileArea, List<string> folderList)
        {
            if (m_deviceHandler == null)
            {
                throw new Exception("No valid/registered device handler present for selected device.");
            }

            // Folders are always listed from the root, passed as an empty name.
            ListFolders_Request request = new ListFolders_Request(fileArea, (TStringA)"");
            IRequestInfo requestInfo = null;
            ListFolders_Response response;
            requestInfo = m_deviceHandler.SendRequest<ListFolders_Response>(request, out response);
            if (!requestInfo.IsOk)
            {
                throw new Exception("ListFolders: FileOpen_Request failed " + requestInfo?.ToString());
            }
            //iterate through all file names
            TStringA[] fileNames = response.Folders;
            for (int indx = 0; indx < fileNames.Length; indx++)
            {
                TStringA fileName = fileNames[indx];
                folderList.Add((string)fileName);
            }
        }

        /// <summary>
        /// Write the contents of a file to a device
        /// </summary>
        /// <param name="fileArea"></param>
        /// <param name="fileName"></param>
        /// <param name="fileReader"></param>
        public void WriteFileToDevice(FileArea fileArea, string fileName, BinaryReader fileReader )
        {
            if (m_deviceHandler == null)
            {
                throw new Exception("No valid/registered device handler present for selected device.");
            }

            long totalBytesToProcess = fileReader.BaseStream.Length; //bytes to upload

            TU32 totalBytesProcessed = 0;
            // Uploads go in chunks of at most 60000 bytes; a 150000 byte file is sent as 60000,
            // 60000 and 30000.
            const int maxIterationBytes = 60000;
            TBlob data = new TBlob(new byte[maxIterationBytes]);
            Log("WriteFileToDevice: " + fileName + " size: " + totalBytesToProcess.ToString());
        
                // An empty stream sends no request at all, but the reader is still disposed below.
                while (totalBytesToProcess>0)
                {
                    // The last chunk is shortened to what remains so no padding is sent.
                    long bytesInIteration = totalBytesToProcess >= maxIterationBytes ? maxIterationBytes : totalBytesToProcess;

                    // ReadBytes returns fewer bytes than asked at end of stream, so the sent
                    // buffer can be shorter than the declared count.
                    data.Data = fileReader.ReadBytes((int)bytesInIteration);

                    // The offset sent is totalBytesProcessed, the sum of counts the device
                    // reported, so each chunk is placed after what the device says it wrote.
                    WriteFile_Request request = new WriteFile_Request((TU32)(int)bytesInIteration, data, fileArea,
                        (TStringA)fileName, totalBytesProcessed);
                   
                    WriteFile_Response response;

                    //send the request to the BRASATEC framework and receive the response

                    IRequestInfo requestInfo = m_deviceHandler.SendRequest<WriteFile_Response>(request, out response);
                    if (!requestInfo.IsOk)
                    {
                        throw new Exception("WriteFileToDevice: FileWrite_Request failed " + requestInfo?.ToString());
                    }
                    else
                    {
                        Log("WriteFileToDevice: - FileWrite_Response: " + requestInfo?.ToString() + "Nr bytes written: " + response.Count?.ToString());
                    }
                    Log("WriteFileToDevice: bytes left to process: " + System.Convert.ToString(totalBytesToProcess));
                    // The offset and the remaining length both advance by the device's reported
                    // count; bytes the device did not write are read again and resent.
                    int bytesWritten = (int)response.Count;
                    if (bytesWritten <= 0)
                    {
                        throw new Exception("WriteFileToDevice: FileWrite_Request wrote no bytes " + requestInfo?.ToString());
                    }
                    totalBytesProcessed = (TU32)((int)totalBytesProcessed + bytesWritten);
                    if (bytesWritten < bytesInIteration)
                    {
                        fileReader.BaseStream.Seek(bytesWritten - bytesInIteration, SeekOrigin.Current);
                    }
                    totalBytesToProcess -= bytesWritten;
                }
                // This method disposes the caller's reader once all chunks are sent; it is not
                // disposed when a request throws.
                fileReader.Dispose();
            Log("WriteFileToDevice: total number of bytes written = " + totalBytesProcessed?.ToString() + "\n");
        }
        /// <summary>
        /// Read the file from the device and convert to binary, fill it to the provided file.
        /// Make sure the file is already opened.
        /// </summary>
        /// <param name="fileArea">Specifies the file system location</param>
        /// <param name="fileName">The name of the file to read</param>
        /// <param name="fileWriter"></param>
        public void ReadFileFromDevice(FileArea fileArea, string fileName, BinaryWriter fileWriter)
        {
            // Download offset; each request starts where the previous data ended.
            TU32 totalBytes = 0;
            // Chunk size asked per request, not the size of the file.
            TU32 fileSize = 60000;
            TU32 fileSizeRead;
            do
            {
                ReadFile_Request request = new ReadFile_Request(fileSize, fileArea, (TStringA)fileName, totalBytes);
                ReadFile_Response response;
                IRequestInfo requestInfo = m_deviceHandler.SendRequest<ReadFile_Response>(request, out response);
                if (!requestInfo.IsOk)
                {
                    throw new Exception("ReadFileFromDevice: FileRead_Request failed " + requestInfo?.ToString());
                }
                else
                {
                    Log("ReadFileFromDevice: - FileRead_Response: " + requestInfo?.ToString());
                }
                fileSizeRead = response.Count;
                // The whole returned buffer is written, independent of the reported count.
                fileWriter.Write(response.Buffer.Data);
                totalBytes = (TU32)((int)totalBytes + (int)fileSizeRead);
            } while (fileSizeRead == fileSize);
            Log("ReadFileFromDevice: total number of bytes read = " + totalBytes?.ToString() + "\n");
        }

        /// <summary>
        /// Delete a file with the given filename of the device
        /// </summary>
        /// <param name="fileArea">Specifies the file system location</param>
        /// <param name="fileName">The name of the file to read</param>
        public void DeleteFileFromDevice(FileArea fileArea, string fileName)
        {
            // Prepare request
            DeleteFile_Request request = new DeleteFile_Request(fileArea, (TStringA)fileName);
            // Send request
            DeleteFile_Response response;
            IRequestInfo requestInfo = m_deviceHandler.SendRequest<DeleteFile_Response>(request, out response);
            if (requestInfo.IsOk)
            {
                Log("DeleteFileFromDevice: - FileRead_Response: " + requestInfo?.ToString());
            }
            else
            {
                throw new Exception("DeleteFileFromDevice: FileRead_Request failed " + requestInfo?.ToString());
            }
            // The log path joins area and name with a backslash for display only.
            Log("DeleteFileFromDevice: Deleted file " + fileArea + "\\" + fileName + "\n");
        }

    }
}
