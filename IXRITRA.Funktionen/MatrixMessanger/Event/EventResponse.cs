/*
 * Holds the id of a Matrix event, which is set only through the constructor.
 */
namespace IXRITRA.Funktionen.MatrixMessanger.Event
{
    public class EventResponse
    {
        public EventResponse(string EventId)
        {
            this.EventId = EventId;
        }

        public string EventId { get; }
    }
}
