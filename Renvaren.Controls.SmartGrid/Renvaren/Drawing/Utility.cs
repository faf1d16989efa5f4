/*
 * Drawing helpers for the grid: placing images inside a cell rectangle by alignment, and drawing
 * tooltip markers whose hit areas are registered with the grid. DrawImage and DrawCheckBox place
 * images the same way. Each computes an offset from the alignment, clips the source to what fits,
 * shrinks the destination where the image is smaller, and shifts it by any positive offset. Only
 * DrawImage can skip placement and stretch the image, and only it applies a colour key, held in
 * one static ImageAttributes instance reset on each call.
 */
using System.Drawing;
using System.Drawing.Imaging;
using Renvaren.Controls;
using Renvaren.Controls.SmartGrid;

namespace Renvaren.Drawing
{
  public class Utility
  {
    /// <summary>
    /// Reconfigured on every DrawImage call, so each call's colour key clears or replaces the
    /// previous one.
    /// </summary>
    internal static ImageAttributes sImageAttributes = new ImageAttributes();

    public static void DrawImage(Graphics gr, Image img, Rectangle bounds, Color transparent, Alignment alignment, bool bResize)
    {
      // Color.Transparent turns keying off. Any other colour is keyed out as an exact match, since
      // the low and high keys are the same.
      if (transparent == Color.Transparent)
        sImageAttributes.ClearColorKey();
      else
        sImageAttributes.SetColorKey(transparent, transparent);

      int offsetX = 0;
      int offsetY = 0;
      int boundsWidth = bounds.Width;
      int imageWidth = img.Width;
      int boundsHeight = bounds.Height;
      int imageHeight = img.Height;
      Rectangle srcRect = new Rectangle(0, 0, imageWidth, imageHeight);

      // With bResize the whole image is stretched to bounds, and alignment is ignored.
      if (!bResize)
      {
        // Values without a case keep both offsets at zero, which places the image at the top-left.
        switch (alignment)
        {
          case Alignment.MiddleLeft:
            // Uses integer halving: bounds 21 high and an image 10 high give 10 - 5 = 5.
            offsetY = boundsHeight / 2 - imageHeight / 2;
            break;
          case Alignment.BottomLeft:
            offsetY = boundsHeight - imageHeight;
            break;
          case Alignment.TopCenter:
            offsetX = boundsWidth / 2 - imageWidth / 2;
            break;
          case Alignment.MiddleCenter:
            offsetX = boundsWidth / 2 - imageWidth / 2;
            offsetY = boundsHeight / 2 - imageHeight / 2;
            break;
          case Alignment.BottomCenter:
            offsetX = boundsWidth / 2 - imageWidth / 2;
            offsetY = boundsHeight - imageHeight;
            break;
          case Alignment.TopRight:
            offsetX = boundsWidth - imageWidth;
            break;
          case Alignment.MiddleRight:
            offsetX = boundsWidth - imageWidth;
            offsetY = boundsHeight / 2 - imageHeight / 2;
            break;
          case Alignment.BottomRight:
            offsetX = boundsWidth - imageWidth;
            offsetY = boundsHeight - imageHeight;
            break;
        }

        // Builds the visible window in image coordinates. For example, 20x20 bounds, a 30x30 image
        // and MiddleCenter give offsets -5,-5 and a window of (5,5,20,20), so the source becomes
        // the central 20x20. A negative offset crops the source; a positive one moves the
        // destination below.
        Rectangle clipRect = new Rectangle(0, 0, boundsWidth, boundsHeight);
        clipRect.Offset(-offsetX, -offsetY);
        srcRect = Rectangle.Intersect(srcRect, clipRect);

        // Shrinks only along an axis where the image is smaller, so it is drawn at its own pixel
        // size. For example, a 10x10 image centred in 20x20 keeps a 10x10 source, and the bounds
        // become 10x10, shifted by 5,5.
        if (imageWidth < boundsWidth)
          bounds.Width = srcRect.Width;
        if (imageHeight < boundsHeight)
          bounds.Height = srcRect.Height;

        // Only positive offsets move the destination, because negative ones were already absorbed
        // by clipping the source.
        bounds.Offset(offsetX > 0 ? offsetX : 0, offsetY > 0 ? offsetY : 0);
      }

      // Draws the pixel source rectangle with the shared attributes, so the colour key applies.
      gr.DrawImage(img, bounds, srcRect.X, srcRect.Y, srcRect.Width, srcRect.Height, GraphicsUnit.Pixel, sImageAttributes);
    }

    /// <summary>
    /// Same placement as DrawImage, without the resize option or colour key, drawn with the plain
    /// source-rectangle overload.
    /// </summary>
    internal static void DrawCheckBox(Graphics gr, Image img, Rectangle bounds, Alignment alignment)
    {
      int offsetX = 0;
      int offsetY = 0;
      int boundsWidth = bounds.Width;
      int imageWidth = img.Width;
      int boundsHeight = bounds.Height;
      int imageHeight = img.Height;
      Rectangle srcRect = new Rectangle(0, 0, imageWidth, imageHeight);

      switch (alignment)
      {
        case Alignment.MiddleLeft:
          offsetY = boundsHeight / 2 - imageHeight / 2;
          break;
        case Alignment.BottomLeft:
          offsetY = boundsHeight - imageHeight;
          break;
        case Alignment.TopCenter:
          offsetX = boundsWidth / 2 - imageWidth / 2;
          break;
        case Alignment.MiddleCenter:
          offsetX = boundsWidth / 2 - imageWidth / 2;
          offsetY = boundsHeight / 2 - imageHeight / 2;
          break;
        case Alignment.BottomCenter:
          offsetX = boundsWidth / 2 - imageWidth / 2;
          offsetY = boundsHeight - imageHeight;
          break;
        case Alignment.TopRight:
          offsetX = boundsWidth - imageWidth;
          break;
        case Alignment.MiddleRight:
          offsetX = boundsWidth - imageWidth;
          offsetY = boundsHeight / 2 - imageHeight / 2;
          break;
        case Alignment.BottomRight:
          offsetX = boundsWidth - imageWidth;
          offsetY = boundsHeight - imageHeight;
          break;
      }

      Rectangle clipRect = new Rectangle(0, 0, boundsWidth, boundsHeight);
      clipRect.Offset(-offsetX, -offsetY);
      srcRect = Rectangle.Intersect(srcRect, clipRect);

      if (imageWidth < boundsWidth)
        bounds.Width = srcRect.Width;
      if (imageHeight < boundsHeight)
        bounds.Height = srcRect.Height;

      bounds.Offset(offsetX > 0 ? offsetX : 0, offsetY > 0 ? offsetY : 0);

      gr.DrawImage(img, bounds, srcRect, GraphicsUnit.Pixel);
    }

    internal static void DrawToolTip(Renvaren.Controls.SmartGrid.SmartGrid parent, Graphics gr, Brush foreBrush, Rectangle layoutRectangle, Rectangle ellipsisArea, string text, float tooltipClickArea)
    {
      // Nothing is drawn or registered without a parent grid.
      if (parent == null)
        return;

      bool rightToLeft = parent.RightToLeft;

      if (parent.ToolTipType == ToolTipType.Triangle)
      {
        int size = Renvaren.Controls.SmartGrid.SmartGrid.DefaultTooltipWidth;
        // The triangle sits in the bottom outer corner, which is the right edge normally and one
        // pixel left of the rectangle under right-to-left, extending inward by
        // DefaultTooltipWidth.
        int x = !rightToLeft ? layoutRectangle.Right : layoutRectangle.Left - 1;
        int y = layoutRectangle.Bottom;

        Point corner = new Point(x, y);
        Point top = new Point(x, y - size);
        Point side = new Point(x + (rightToLeft ? size : -size), y);

        gr.FillPolygon(foreBrush, new Point[] { corner, top, side });
        // Replaces the passed area with the triangle's box; size + 1 includes the corner pixel, so
        // size 8 gives a 9x9 box.
        ellipsisArea = new Rectangle(x - (!rightToLeft ? size : 0), y - size, size + 1, size + 1);
      }

      // A non-negative value is a percentage of the cell width, and the area takes the full cell
      // height. For example, 25 on a 200-wide cell gives 50 pixels that keep the area's right
      // edge; under right-to-left X stays put and only the width changes.
      if (tooltipClickArea >= 0f)
      {
        ellipsisArea.Y = layoutRectangle.Y;
        ellipsisArea.Height = layoutRectangle.Height;
        int clickWidth = (int)(layoutRectangle.Width * tooltipClickArea / 100f);
        if (!rightToLeft)
          ellipsisArea.X = ellipsisArea.Right - clickWidth;
        ellipsisArea.Width = clickWidth;
      }

      // The last argument is true only when tooltipClickArea is negative.
      parent.AddTooltipArea(ellipsisArea, text, tooltipClickArea < 0f);
    }
  }
}
