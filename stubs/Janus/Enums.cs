// Stand-in for the Janus control suite (not served by any registry): the enums that the callers set.
// The colour schemes share one numbering, so that the callers' casts between them keep the scheme.
namespace Janus.Windows.UI
{
    public enum OfficeColorScheme { Blue = 0, Silver = 1, Black = 2, Custom = 3, Gray = 4, ShadeBlue = 5 }
    public enum VisualStyle { Standard = 0, Office2003 = 1, Office2007 = 2, Office2010 = 3, VisualStudio2005 = 4 }
    public enum InheritableBoolean { Default = 0, True = 1, False = 2 }
    public enum BackgroundGradientMode { UseDefault = 0, Solid = 1, Horizontal = 2, Vertical = 3, Forward = 4, Backward = 5 }
}

namespace Janus.Windows.Ribbon
{
    public enum OfficeColorScheme { Blue = 0, Silver = 1, Black = 2, Custom = 3, Gray = 4, ShadeBlue = 5 }
    public enum VisualStyle { Standard = 0, Office2003 = 1, Office2007 = 2, Office2010 = 3, VisualStudio2005 = 4 }
}

namespace Janus.Windows.GridEX
{
    public enum OfficeColorScheme { Blue = 0, Silver = 1, Black = 2, Custom = 3, Gray = 4, ShadeBlue = 5 }
    public enum VisualStyle { Standard = 0, Office2003 = 1, Office2007 = 2, Office2010 = 3, VisualStudio2005 = 4 }
    public enum BorderStyle { None = 0, FixedSingle = 1, Sunken = 2 }
}

namespace Janus.Windows.EditControls
{
    public enum ComboStyle { Combo = 0, DropDownList = 1 }
    public enum ImageHorizontalAlignment { Near = 0, Center = 1, Far = 2 }
    public enum ImageVerticalAlignment { Top = 0, Center = 1, Bottom = 2 }
}

namespace Janus.Windows.UI.Tab
{
    public enum TabVisualStyle { Standard = 0, Office2003 = 1, Office2007 = 2, Office2010 = 3, VisualStudio2005 = 4 }
}

namespace Janus.Windows.UI.Dock
{
    public enum PanelVisualStyle { Standard = 0, Office2003 = 1, Office2007 = 2, Office2010 = 3, VisualStudio2005 = 4 }
    public enum PanelDockStyle { Left = 0, Right = 1, Top = 2, Bottom = 3, Fill = 4 }
    public enum PanelInnerAreaStyle { Control = 0, UseFormStyle = 1, UseFormatStyle = 2 }
    public enum PanelColors { VS2008_Background = 0, VS2008_HeaderBackground = 1, VS2008_Text = 2 }
}
