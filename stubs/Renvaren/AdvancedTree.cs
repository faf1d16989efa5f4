// Stands in for the Renvaren toolkit (Renvaren.Controls.AdvancedTree): node templates made of text cells
// and their gradient, as the tree view's designer sets them up; a template draws a node's texts.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

namespace Renvaren.Controls.AdvancedTree
{
    public enum FillDirection { Horizontal = 0, Vertical = 1, ToBottomRight = 4 }

    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class GradientColor
    {
        public GradientColor(Color startColor, Color middleColor1, Color middleColor2, Color endColor, FillDirection fillDirection)
        {
            StartColor = startColor; MiddleColor1 = middleColor1; MiddleColor2 = middleColor2; EndColor = endColor; FillDirection = fillDirection;
        }
        public Color StartColor { get; set; }
        public Color MiddleColor1 { get; set; }
        public Color MiddleColor2 { get; set; }
        public Color EndColor { get; set; }
        public FillDirection FillDirection { get; set; }
        internal void Draw(Graphics g, Rectangle r) => Painter.Fill(g, r, StartColor, MiddleColor1, MiddleColor2, EndColor, 50, (int)FillDirection);
    }

    /// <summary>A text of a node, taken from the node's data column of the same index as the cell.</summary>
    [ToolboxItem(false), DesignTimeVisible(false)]
    public class TextCell : Component
    {
        public string Name { get; set; } = "";
        public string DesignName { get; set; } = "";
        public Point Location { get; set; }
        public Size Size { get; set; } = new Size(100, 16);
        public Font TextFont { get; set; }
        public Color ForeColor { get; set; } = SystemColors.ControlText;

        internal void Draw(Graphics g, Rectangle node, object data, Font font)
        {
            var r = new Rectangle(node.X + Location.X, node.Y + Location.Y, Size.Width, Size.Height);
            using (var b = new SolidBrush(ForeColor))
            using (var sf = Painter.Format(ContentAlignment.MiddleLeft))
                g.DrawString(Convert.ToString(data, CultureInfo.CurrentCulture) ?? "", TextFont ?? font, b, r, sf);
        }
    }

    public class TextCellCollection : Collection<TextCell> { }

    /// <summary>How a node looks: its background gradient and its text cells.</summary>
    [ToolboxItem(false), DesignTimeVisible(false)]
    public class NodeTemplate : Component
    {
        public string Name { get; set; } = "";
        public int Height { get; set; } = 20;
        public GradientColor GradientBackColor { get; set; }
        public TextCellCollection CellTemplates { get; } = new TextCellCollection();

        /// <summary>Draws a node with its data: background, then each cell's column.</summary>
        internal void Draw(Graphics g, Rectangle bounds, object[] data, Font font)
        {
            GradientBackColor?.Draw(g, bounds);
            for (int i = 0; i < CellTemplates.Count; i++)
                CellTemplates[i].Draw(g, bounds, data != null && i < data.Length ? data[i] : null, font);
        }
    }
}
