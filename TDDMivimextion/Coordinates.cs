/*
 * Holds a latitude, longitude and height; CoordinateMivimextion copies all three to and from the
 * native coordinate proxy.
 */
namespace TDDMivimextion
{
    public class Coordinates
    {
        public Coordinates(double latitude, double longitude, double height)
        {
            Latitude = latitude;
            Longitude = longitude;
            Height = height;
        }

        public double Latitude { get; set; }
        
        public double Longitude { get; set; }

        public double Height { get; set; }
    }
}
