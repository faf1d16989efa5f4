/*
 * Data holder for one stored blob with its numeric Id, path, blob identifier, content bytes and
 * date.
 */
using System;

namespace IXRITRA.Funktionen.WebApi.BlobStorage.Blob
{
    public class BlobItem : ICloneable
    {
        public BlobItem()
        {
        }

        public int Id { get; set; }
        public string Pfad { get; set; }
        public string BlobId { get; set; }
        public byte[] BlobData { get; set; }
        public DateTime Datum { get; set; }

        /// <summary>
        /// Shallow copy: the clone shares the same BlobData array, so changing its bytes also
        /// changes the original's.
        /// </summary>
        public object Clone()
        {
            var res = new BlobItem();
            res.Id = this.Id;
            res.Pfad = this.Pfad;
            res.BlobId = this.BlobId;
            res.BlobData = this.BlobData;
            res.Datum = this.Datum;

            return res;
        }
    }
}
