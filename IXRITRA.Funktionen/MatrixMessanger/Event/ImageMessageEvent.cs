/*
 * JSON body of a Matrix m.image message, with body as text and url as the content URI of the
 * image.
 */
namespace IXRITRA.Funktionen.MatrixMessanger.Event
{
    public class ImageMessageEvent
    {
        public string msgtype { get; } = "m.image";

        public ImageMessageEvent(string body, string url)
        {
            this.body = body;
            this.url = url;
        }

        public string body { get; set; }
        public string url { get; set; }
    }
}
