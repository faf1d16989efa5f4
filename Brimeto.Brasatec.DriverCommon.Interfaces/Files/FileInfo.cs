/*
 * Holds the details of one file as a mutable record behind IFileInfo. Every property reads and
 * writes its own backing field, with no checks or side effects, so whatever a caller assigns
 * (including null strings) comes back unchanged.
 */
using System;
using Brimeto.Brasatec.Interfaces.Files;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Files
{
    public class FileInfo : IFileInfo
    {
        FileType type;
        string path;
        string name;
        /// <summary>
        /// Backs Created, despite the field name, and stays default(DateTime) until it is assigned.
        /// </summary>
        DateTime date;
        /// <summary>
        /// As a uint, the size cannot go above 4,294,967,295 bytes, and it reads 0 until it is set.
        /// </summary>
        uint size;
        bool locked;

        #region IFileInfo Members

        public Brimeto.Brasatec.Interfaces.Files.FileType Type
        {
            get
            {
                return type;
            }
            set
            {
                type = value;
            }
        }

        public string Path
        {
            get
            {
                return path;
            }
            set
            {
                path = value;
            }
        }

        /// <summary>
        /// just the filename 
        /// </summary>
        public string Name
        {
            get
            {
                return name;
            }
            set
            {
                name = value;
            }
        }

        public DateTime Created
        {
            get
            {
                return date;
            }
            set
            {
                date = value;
            }
        }

        public uint Size
        {
            get
            {
                return size;
            }
            set
            {
                size = value;
            }
        }

        /// <summary>
        /// Only stores the flag, and nothing in this class acts on it.
        /// </summary>
        public bool Locked
        {
            get
            {
                return locked;
            }
            set
            {
                locked = value;
            }
        }
        #endregion
    }
}
