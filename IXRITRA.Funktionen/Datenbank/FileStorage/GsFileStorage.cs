/*
 * Wraps LiteDB file storage so files are addressed by a path-like string id. GsFileStorage
 * uploads, finds, copies and deletes entries, and each upload stores three UTC timestamps in the
 * file's metadata. GsLiteFileInfo wraps a found or uploaded entry: it reads those timestamps back,
 * and it keeps a reference to its GsFileStorage so that Delete runs through the same storage.
 * GetFiles matches ids by prefix, so Copy filters its results down to the exact name.
 */
using LiteDB;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading.Tasks;

namespace IXRITRA.Funktionen.Datenbank.FileStorage
{
	public class GsLiteFileInfo
	{
		public LiteFileInfo<string> LiteFileInfo { get; }
		public GsFileStorage GsFileStorage { get; }

		/// <summary>
		/// An instance built here has no LiteFileInfo, so ToArray returns null and Delete throws.
		/// </summary>
		public GsLiteFileInfo()
		{
		}

		public GsLiteFileInfo(GsFileStorage FileStorage, LiteFileInfo<string> LiteFileInfo)
		{
			GsFileStorage = FileStorage;
			this.LiteFileInfo = LiteFileInfo;
			FullName = this.LiteFileInfo.Id;

			BsonValue val;

			// A missing metadata key leaves its timestamp null, so files stored without these keys
			// still load.
			if (this.LiteFileInfo.Metadata.TryGetValue("CreationTimeUtc", out val))
				CreationTimeUtc = val.AsDateTime;

			if (this.LiteFileInfo.Metadata.TryGetValue("LastWriteTimeUtc", out val))
				LastWriteTimeUtc = val.AsDateTime;

			if (this.LiteFileInfo.Metadata.TryGetValue("LastAccessTimeUtc", out val))
				LastAccessTimeUtc = val.AsDateTime;
		}

		public DateTime? CreationTimeUtc { get; private set; }
		public DateTime? LastWriteTimeUtc { get; private set; }
		public DateTime? LastAccessTimeUtc { get; private set; }
		public string FullName { get; private set; }

		public byte[] ToArray()
		{
			if (LiteFileInfo == null) return null;

			using (MemoryStream stream = new MemoryStream())
			{
				LiteFileInfo.CopyTo(stream);
				stream.Position = 0;

				return stream.ToArray();
			}
		}

		public bool Delete()
		{
			if (LiteFileInfo == null) throw new InvalidOperationException("LiteFileInfo Objekt ist NULL");
			if (GsFileStorage == null) throw new InvalidOperationException("GsFileStorage Objekt ist NULL");

			return GsFileStorage.Delete(LiteFileInfo.Id);
		}

	}

	public class GsFileStorage
	{
		ILiteStorage<string> FileStorage;

		public GsFileStorage(ILiteStorage<string> speicher)
		{
			FileStorage = speicher;
		}

		public bool Delete(string FullName)
		{
			return FileStorage.Delete(FullName);
		}

		/// <summary>
		/// The destination gets the source's metadata, so the copy keeps the source's timestamps
		/// instead of the time of copying. An existing destination is replaced only when overwrite
		/// is true; otherwise the copy throws.
		/// </summary>
		public void Copy(string sourceFileName, string destFileName, bool overwrite = false)
		{
			if (sourceFileName == destFileName) throw new Exception("Quell- und Ziel Datei sind identisch");

			// GetFiles matches by prefix, so only the hit with exactly this name is taken.
			GsLiteFileInfo sourceFileInfo = GetFiles(sourceFileName).FirstOrDefault(x => x.FullName == sourceFileName);

			if (sourceFileInfo == null) throw new Exception("Quell-Datei nicht vorhanden");

			GsLiteFileInfo destFileInfo = GetFiles(destFileName).FirstOrDefault(x => x.FullName == destFileName);

			if (destFileInfo != null && !overwrite)
			{
				throw new Exception("Datei bereits vorhanden " + destFileName);
			}

			if (destFileInfo != null & overwrite)
			{
				destFileInfo.Delete();
			}

			using (MemoryStream stream = new MemoryStream(sourceFileInfo.ToArray()))
			{
				FileStorage.Upload(destFileName, destFileName, stream, sourceFileInfo.LiteFileInfo.Metadata);
			}
		}

		/// <summary>
		/// Finds every file whose id starts with Path, so "/docs" matches both "/docs/a.txt" and
		/// "/docs2/b.txt".
		/// </summary>
		public List<GsLiteFileInfo> GetFiles(string Path)
		{
			return FileStorage.Find("_id LIKE @0", Path + "%").Select(x => new GsLiteFileInfo(this, x)).ToList();
		}

		/// <summary>
		/// The upload stores the timestamps of the file on disk and the disk file's own name as the
		/// LiteDB filename.
		/// </summary>
		public GsLiteFileInfo Upload(string DbDateiname, FileInfo FileInfo)
		{
			// Backslashes become slashes and a leading slash is added, so "ordner\\a.txt" is
			// stored as "/ordner/a.txt".
			DbDateiname = DbDateiname.Replace("\\", "/");
			if (!DbDateiname.StartsWith("/")) DbDateiname = "/" + DbDateiname;

			BsonDocument doc = new BsonDocument();
			doc.Add("CreationTimeUtc", FileInfo.CreationTimeUtc);
			doc.Add("LastWriteTimeUtc", FileInfo.LastWriteTimeUtc);
			doc.Add("LastAccessTimeUtc", FileInfo.LastAccessTimeUtc);

			LiteFileInfo<string> liteFileInfo = null;

			using (var bin = FileInfo.OpenRead())
			{
				liteFileInfo = FileStorage.Upload(DbDateiname, FileInfo.Name, bin, doc);
			}

			return new GsLiteFileInfo(this, liteFileInfo);
		}

		/// <summary>
		/// The temporary stream is disposed once the upload returns.
		/// </summary>
		public GsLiteFileInfo Upload(string DbDateiname, byte[] data)
		{
			using (MemoryStream mem = new MemoryStream(data))
			{
				return Upload(DbDateiname, mem);
			}
		}

		public GsLiteFileInfo Upload(string DbDateiname, MemoryStream data)
		{
			DbDateiname = DbDateiname.Replace("\\", "/");
			if (!DbDateiname.StartsWith("/")) DbDateiname = "/" + DbDateiname;

			BsonDocument doc = new BsonDocument();
			// All three timestamps record the time of upload in UTC, because a bare stream carries
			// no file dates.
			doc.Add("CreationTimeUtc", DateTime.Now.ToUniversalTime());
			doc.Add("LastWriteTimeUtc", DateTime.Now.ToUniversalTime());
			doc.Add("LastAccessTimeUtc", DateTime.Now.ToUniversalTime());

			LiteFileInfo<string> liteFileInfo = null;



			// The upload starts at position 0, so the whole stream is stored even after the caller
			// has written to it. The id is also used as the filename.
			data.Position = 0;
			liteFileInfo = FileStorage.Upload(DbDateiname, DbDateiname, data, doc);


			return new GsLiteFileInfo(this, liteFileInfo);
		}

		/// <summary>
		/// Runs the synchronous upload on a thread-pool thread.
		/// </summary>
		public async Task<GsLiteFileInfo> UploadAsync(string DbDateiname, MemoryStream data)
		{
			return await Task.Run(() => Upload(DbDateiname, data));
		}

		public async Task<GsLiteFileInfo> UploadAsync(string DbDateiname, byte[] data)
		{
			return await Task.Run(() => Upload(DbDateiname, data));
		}

	}
}
