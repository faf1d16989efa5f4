using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Renvaren.Controls.SmartGrid;
using Xunit;

namespace CsTests.Renvaren
{
    [Collection("WinForms")]
    public class SmartGridTests
    {
        [Fact]
        public void RowsAddedWithTheirDataAreDrawnUnderTheHeader()
        {
            // Two columns and three rows of string data, added as GEO mobile's point lists add
            // them (Rows.Add(new Row(height, string[]))). The grid is 200 x 150: all three rows
            // (16 px each under the 20 px header) are visible, so each data cell is built and
            // drawn with its text.
            using (var form = new Form())
            {
                var grid = new SmartGrid();
                grid.Bounds = new Rectangle(0, 0, 200, 150);
                var pnr = new Column(80, "PNR", "") { CustomizeCells = true };
                var code = new Column(80, "Code", "") { CustomizeCells = true };
                grid.Columns.Add(pnr);
                grid.Columns.Add(code);
                grid.Rows.Add(new Row(16, new string[] { "101", "GR" }));
                grid.Rows.Add(new Row(16, new string[] { "102", "BM" }));
                grid.Rows.Add(new Row(16, new string[] { "103", "ZA" }));
                var drawn = new List<string>();
                grid.CustomizeCell += (s, e) => { if (e.Cell.RowIndex >= 0) drawn.Add(e.Cell.RowIndex + ":" + e.Cell.Text); };
                form.ClientSize = new Size(200, 150);
                form.Controls.Add(grid);
                form.Show();
                Application.DoEvents();

                using (var bmp = new Bitmap(200, 150))
                {
                    grid.DrawToBitmap(bmp, new Rectangle(0, 0, 200, 150));
                    Assert.Equal(new[] { "0:101", "0:GR", "1:102", "1:BM", "2:103", "2:ZA" }, drawn.GetRange(0, 6).ToArray());
                    Assert.Equal("BM", grid.Rows[1].StringData[1]);
                    // Text pixels in the cell of row 1, column 1 (x 80..160, y 36..52); none in
                    // the empty space under the last row (y 70..148).
                    Assert.True(CountDark(bmp, new Rectangle(81, 37, 78, 14)) > 0);
                    Assert.Equal(0, CountDark(bmp, new Rectangle(2, 70, 150, 78)));
                }
            }
        }

        [Fact]
        public void ClosingAGridWithoutDoubleBufferingKeepsTheSharedBackBufferForTheOthers()
        {
            // GEO mobile's point list turns DoubleBuffered off; closing it must not take the
            // back buffer from the grids (and the keyboard) that still draw through it.
            using (var open = new SmartGrid())
            {
                var closed = new SmartGrid { DoubleBuffered = false };
                closed.Dispose();
                Assert.NotNull(global::Renvaren.Drawing.BackBufferManager.GetBackBuffer("BackBuffer"));
            }
        }

        private static int CountDark(Bitmap bmp, Rectangle r)
        {
            int n = 0;
            for (int y = r.Top; y < r.Bottom; y++)
                for (int x = r.Left; x < r.Right; x++)
                {
                    Color c = bmp.GetPixel(x, y);
                    if (c.R + c.G + c.B < 200) n++;
                }
            return n;
        }
    }
}
