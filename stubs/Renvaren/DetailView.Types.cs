// Stands in for the Renvaren toolkit (Renvaren.Controls.DetailView): the enums, event arguments and
// gradient of the DetailView. Several spellings that callers use name the same member.
using System;
using System.ComponentModel;
using System.Drawing;

namespace Renvaren.Controls.DetailView
{
    public enum ItemBorder
    {
        None = 0,
        Flat = 1, All = 1, Box = 1, Single = 1, Static = 1, Center = 1,
        Raised = 2,
        Underline = 3, Bottom = 3, BottomLineWidth1 = 3,
        BottomLineWidth2 = 4,
        DisabledItemLine = 5,
    }

    public enum VerticalAlignment { Top = 0, Middle = 1, Center = 1, Centered = 1, Bottom = 2 }

    /// <summary>How an item draws itself: plain, as a header bar, as a separator line, with its label on top.</summary>
    public enum RenvarenItemStyle
    {
        Normal = 0, LabelLeft = 0, UseDefaults = 0, Input = 0, Control = 0, ComboBox = 0, NumericTextbox = 0, NumericUpDown = 0,
        Link = 0, Custom = 0, ItemPicture = 0, New = 0, Single = 0, ShowAll = 0, ShowLabel = 0, HTML = 0, Medium = 0, ItemColors = 0,
        Header = 1, Heading = 1, Header1 = 1, Header2 = 1, TitleBar = 1, Bar = 1, Office2007 = 1, VS2003 = 1, Highlighted = 1, Large = 1,
        Gradient = 2, PlainGradient = 2,
        Line = 3, Separator = 3,
        LabelTop = 4, Bellow = 4,
        Label = 5, Label1 = 5, NonInteractive = 5, TextOnlyCentered = 5, TextValueMultiLineCenter = 5, LeftRightText = 5,
        Button = 6, NoButton = 7, ForceFullSize = 8,
    }

    public enum RenvarenComboBoxStyle { DropDown = 0, DropDownList = 1, List = 1, ReadOnly = 1 }

    public enum RenvarenPageStyle
    {
        Tabs = 0, TabControl = 0, TabBar = 0, Top = 0, Automatic = 0, Flat = 0,
        Buttons = 1, ButtonBar = 1, Pager = 1, List = 1, NumbersOver = 1, Infolabels = 1,
        Icons = 2, IconPaging = 2, WithIcons = 2, DisplayMode_Without_ImageStrip = 2,
    }

    [Flags]
    public enum RoundedCornerStyles { None = 0, TopLeft = 1, TopRight = 2, TopLeft_TopRight = 3, BottomLeft = 4, BottomRight = 8, All = 15 }

    /// <summary>How an item marks invalid input.</summary>
    public enum ErrorBackground { None = 0 }

    public enum RenvarenPagesLocation { Top = 0, Bottom = 1, Left = 2 }

    /// <summary>Direction of a gradient (see Renvaren.Controls.Painter.Fill for the codes).</summary>
    public enum FillDirection
    {
        Horizontal = 0, LeftToRight = 0, LeftRight = 0, LTR = 0, ToRight = 0, WestToEast = 0, Global = 0,
        Vertical = 1, TopToBottom = 1, TopBottom = 1, ToBottom = 1, Top = 1, Downward = 1, North_to_South = 1,
        ForwardDiagonal = 4, DownwardDiagonal = 4, ToBottomRight = 4,
        VerticalCenter = 7,
    }

    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class GradientColor
    {
        public GradientColor() : this(Color.White, Color.Gainsboro, FillDirection.Vertical) { }
        public GradientColor(Color startColor, Color endColor, FillDirection fillDirection)
        {
            StartColor = startColor; EndColor = endColor; FillDirection = fillDirection;
        }
        public Color StartColor { get; set; }
        public Color EndColor { get; set; }
        public FillDirection FillDirection { get; set; }
        public bool CanDraw => !(StartColor.A == 0 && EndColor.A == 0);
        internal void DrawGradient(Graphics g, Rectangle r) => Painter.Fill(g, r, StartColor, EndColor, EndColor, EndColor, 100, (int)FillDirection);
    }

    public delegate void ItemEventHandler(object sender, ItemEventArgs e);

    public class ItemEventArgs : EventArgs
    {
        public ItemEventArgs() { }
        public ItemEventArgs(Item item) { Item = item; }
        /// <summary>The item the event is about (callers spell it item and Item).</summary>
        public Item Item { get; set; }
    }

    public delegate void PageChangeEventHandler(object sender, PageChangeEventArgs e);

    public class PageChangeEventArgs : CancelEventArgs
    {
        public PageChangeEventArgs(int oldPageIndex, int newPageIndex) { OldPageIndex = oldPageIndex; NewPageIndex = newPageIndex; }
        public int OldPageIndex { get; }
        public int NewPageIndex { get; set; }
    }
}
