using System.Drawing;
using Renvaren.Controls.ProgressBar;
using Xunit;

namespace CsTests.Renvaren
{
    [Collection("WinForms")]
    public class ProgressBarTests
    {
        [Fact]
        public void ValueIsDrawnAsAGradientBarOfItsShareOfTheWidth()
        {
            // 102 x 12 with the default solid border leaves a 100 x 10 inside at (1,1); value 30
            // of 0..100 fills x 1..30 with the red-to-blue gradient GEO mobile's battery bar uses
            // (start, two unused middle colours, end, 50, 50, direction).
            using (var bar = new ProgressBar())
            using (var bmp = new Bitmap(102, 12))
            {
                bar.Size = new Size(102, 12);
                bar.BackgroundColor = Color.White;
                bar.BarGradientColor = new GradientColor(Color.Red, Color.Transparent, Color.Transparent, Color.Blue, 50, 50, FillDirection.Horizontal);
                bar.Value = 30;

                bar.DrawToBitmap(bmp, new Rectangle(0, 0, 102, 12));

                Color first = bmp.GetPixel(2, 6), last = bmp.GetPixel(29, 6);
                Assert.True(first.R > 200 && first.B < 60, "left end of the bar is red: " + first);
                Assert.True(last.B > 200 && last.R < 60, "right end of the bar is blue: " + last);
                Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(32, 6).ToArgb());
                Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(90, 6).ToArgb());
            }
        }
    }
}
