/*
 * Plain holder for three optional file timestamps: creation, last access and last modification.
 */
using System;

namespace IXRITRA.Funktionen.CloudSpeicher
{
	public class FileInfo
	{
		public DateTime? CreatedDateTime { get; set; }
		public DateTime? LastAccessedDateTime { get; set; }
		public DateTime? LastModifiedDateTime { get; set; }
	}
}
