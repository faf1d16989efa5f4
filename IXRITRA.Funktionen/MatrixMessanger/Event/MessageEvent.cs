/*
 * JSON body of a Matrix text message; formatted_body wraps the text in a paragraph, so Hallo gives
 * <p>Hallo</p> followed by a line break.
 */
namespace IXRITRA.Funktionen.MatrixMessanger.Event
{
    public class MessageEvent
    {
        public string msgtype { get; } = "m.text";
        public string format = "org.matrix.custom.html";

        public MessageEvent(string Message)
        {
            body = Message;
            formatted_body = "<p>" + body + "</p>\n";
        }

        public string body { get; }
        public string formatted_body { get; }
    }
}
