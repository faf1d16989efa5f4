/*
 * JSON body of a Matrix m.file message: body is the file name shown, url is the content URI of the
 * uploaded file.
 */
namespace IXRITRA.Funktionen.MatrixMessanger.Event
{
    public class FileMessageEvent
    {
        public string msgtype { get; } = "m.file";

        public FileMessageEvent(string body, string url)
        {
            this.body = body;
            this.url = url;
        }

        public string body { get; set; }
        public string url { get; set; }
    }
}
