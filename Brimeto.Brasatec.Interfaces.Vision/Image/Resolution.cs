namespace Brimeto.Brasatec.Interfaces.Vision.Image 
{
    /// <summary>
    /// Defines some common image resolutions.
    /// </summary>
    public class Resolution 
    {
        /// <summary>
        /// Defines some common image resolutions.
        /// </summary>
        public static readonly Resolution EightMP3296x2472 = new Resolution("8 MP", 3296, 2472);
        /// <summary>
        /// Defines some common image resolutions.
        /// </summary>
        public static readonly Resolution FiveMP2592x1944 = new Resolution("5 MP", 2592, 1944);
        /// <summary>
        /// Defines some common image resolutions.
        /// </summary>
        public static readonly Resolution QXGA2048x1536 = new Resolution("QXGA", 2048, 1536);
        /// <summary>
        /// Defines some common image resolutions.
        /// </summary>
        public static readonly Resolution FULLHD1920x1080 = new Resolution("FULLHD", 1920, 1080);
        /// <summary>
        /// Defines some common image resolutions.
        /// </summary>
        public static readonly Resolution HD1280x720 = new Resolution("HD", 1280, 720);
        /// <summary>
        /// Defines some common image resolutions.
        /// </summary>
        public static readonly Resolution HD960x540 = new Resolution("qHD", 960, 540);
        /// <summary>
        /// Defines some common image resolutions.
        /// </summary>
        public static readonly Resolution HDAOI960x540 = new Resolution("qHD AOI", 960, 540);
        /// <summary>
        /// Defines some common image resolutions.
        /// </summary>
        public static readonly Resolution XGA1024x768 = new Resolution("XGA", 1024, 768);
        /// <summary>
        /// Defines some common image resolutions.
        /// </summary>
        public static readonly Resolution XGA4TH512x384 = new Resolution("XGA 1/4", 512, 384);
        /// <summary>
        /// Defines some common image resolutions.
        /// </summary>
        public static readonly Resolution XGA16TH256x192 = new Resolution("XGA 1/16", 256, 192);
        /// <summary>
        /// Defines some common image resolutions.
        /// </summary>
        public static readonly Resolution WVGA752x480 = new Resolution("WVGA", 752, 480);
        /// <summary>
        /// Defines some common image resolutions.
        /// </summary>
        public static readonly Resolution WVGA4TH376x240 = new Resolution("WVGA 1/4", 376, 240);
        /// <summary>
        /// Defines some common image resolutions.
        /// </summary>
        public static readonly Resolution WVGA16TH184x120 = new Resolution("WVGA 1/16", 184, 120);
        /// <summary>
        /// Defines some common image resolutions.
        /// </summary>
        public static readonly Resolution VGA640x480 = new Resolution("VGA", 640, 480);
        /// <summary>
        /// Defines some common image resolutions.
        /// </summary>
        public static readonly Resolution QVGA320x240 = new Resolution("QVGA", 320, 240);
        /// <summary>
        /// Defines some common image resolutions.
        /// </summary>
        public static readonly Resolution QQVGA160x120 = new Resolution("QQVGA", 160, 120);

        /// <summary>
        /// The name is display text only; Width and Height are the values callers should use for
        /// pixel sizes.
        /// </summary>
        private readonly string _name;

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="name">Name to use when printing to string.</param>
        /// <param name="width">The width of the image.</param>
        /// <param name="height">The height of the image.</param>
        private Resolution(string name, int width, int height)
        {
            // The constructor is private, so the static fields form the full set of resolutions.
            // HD960x540 and HDAOI960x540 have equal dimensions and differ only in name, so compare
            // instances rather than sizes when the two must be told apart.
            _name = name;
            // Widths and heights are not validated; every predefined value is positive.
            Width = width;
            Height = height;
        }

        /// <summary>
        /// The width of the image in pixels.
        /// </summary>
        public int Width { get;  private set; }

        /// <summary>
        /// The height of the image in pixels.
        /// </summary>
        public int Height { get;  private set; }
        
        /// <summary>
        /// Returns a human-readable string description of this resolution.
        /// </summary>
        /// <returns>Human-readable string description of this resolution.</returns>
        public override string ToString()
        {
            // This formats as name, width and height. For example, FiveMP2592x1944 gives "5 MP
            // 2592 x 1944".
            return string.Format("{0} {1} x {2}", _name, Width, Height);
        }
    }
}
