// Stand-in for Janus.Windows.UI.Tab and Janus.Windows.UI.Dock (Janus control suite, not served by any
// registry): the tab control, the docking panel and its manager on the WinForms controls, with the
// members the callers use.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.UI.Tab
{
    public class TabEventArgs : EventArgs
    {
        public TabEventArgs(UITabPage page) { Page = page; }
        public UITabPage Page { get; }
    }

    public delegate void TabEventHandler(object sender, TabEventArgs e);

    public class UITabPage : TabPage
    {
    }

    /// <summary>A tab control whose pages are <see cref="UITabPage"/>s; raises SelectedTabChanged.</summary>
    public class UITab : TabControl, ISupportInitialize
    {
        public void BeginInit() { }

        public void EndInit() { }

        public Janus.Windows.UI.OfficeColorScheme OfficeColorScheme { get; set; }
        public TabVisualStyle VisualStyle { get; set; }

        public event TabEventHandler SelectedTabChanged;

        private TabSizeMode _sizeMode = TabSizeMode.Normal;
        private Size _itemSize = Size.Empty;

        /// <summary>Fixed tabs of width 0 are sized to their text, at the given height.</summary>
        public new TabSizeMode SizeMode
        {
            get { return _sizeMode; }
            set { _sizeMode = value; ApplyItemSize(); }
        }

        public new Size ItemSize
        {
            get { return _itemSize.IsEmpty ? base.ItemSize : _itemSize; }
            set { _itemSize = value; ApplyItemSize(); }
        }

        private void ApplyItemSize()
        {
            bool autoWidth = _sizeMode == TabSizeMode.Fixed && _itemSize.Width <= 0;
            base.SizeMode = autoWidth ? TabSizeMode.Normal : _sizeMode;
            if (!_itemSize.IsEmpty) base.ItemSize = new Size(Math.Max(_itemSize.Width, 0), _itemSize.Height);
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public new UITabPage SelectedTab
        {
            get { return base.SelectedTab as UITabPage; }
            set { base.SelectedTab = value; }
        }

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            SelectedTabChanged?.Invoke(this, new TabEventArgs(SelectedTab));
        }
    }
}

namespace Janus.Windows.UI.Dock
{
    /// <summary>Format of a panel's inner area.</summary>
    public class PanelFormatStyle
    {
        public Color BackColor { get; set; } = Color.Empty;
        public Color BackColorGradient { get; set; } = Color.Empty;
        public Janus.Windows.UI.BackgroundGradientMode BackgroundGradientMode { get; set; }
    }

    public class UIPanelInnerContainer : Panel
    {
    }

    /// <summary>A docking panel: shows its inner container filling it.</summary>
    public class UIPanel : Panel, ISupportInitialize
    {
        public void BeginInit() { }

        public void EndInit() { }

        private UIPanelInnerContainer _innerContainer;

        public Guid Id { get; set; }
        public Janus.Windows.UI.InheritableBoolean CaptionVisible { get; set; }
        public PanelInnerAreaStyle InnerAreaStyle { get; set; }
        public PanelFormatStyle InnerContainerFormatStyle { get; } = new PanelFormatStyle();

        public UIPanelInnerContainer InnerContainer
        {
            get { return _innerContainer; }
            set
            {
                if (_innerContainer != null) Controls.Remove(_innerContainer);
                _innerContainer = value;
                if (value != null)
                {
                    value.Dock = DockStyle.Fill;
                    Controls.Add(value);
                }
            }
        }
    }

    public class UIPanelCollection : List<UIPanel>
    {
    }

    /// <summary>
    /// Keeps the panels of a container and docks them as the panel info says (EndPanelInfo applies it).
    /// </summary>
    public class UIPanelManager : Component, ISupportInitialize
    {
        public void BeginInit() { }

        public void EndInit() { }

        private readonly Dictionary<Guid, PanelDockStyle> _dockInfo = new Dictionary<Guid, PanelDockStyle>();

        public UIPanelManager() { }

        public UIPanelManager(IContainer container)
        {
            container?.Add(this);
        }

        public ContainerControl ContainerControl { get; set; }
        public Janus.Windows.UI.OfficeColorScheme OfficeColorScheme { get; set; }
        public PanelVisualStyle VisualStyle { get; set; }
        public bool AllowAutoHideAnimation { get; set; } = true;
        public bool AllowPanelDrag { get; set; } = true;
        public bool AllowPanelDrop { get; set; } = true;
        public bool AllowPanelResize { get; set; } = true;
        public UIPanelCollection Panels { get; } = new UIPanelCollection();

        public void BeginPanelInfo()
        {
            _dockInfo.Clear();
        }

        public void AddDockPanelInfo(Guid id, PanelDockStyle dockStyle, Size size, bool visible)
        {
            _dockInfo[id] = dockStyle;
        }

        public void AddFloatingPanelInfo(Guid id, Point location, Size size, bool visible)
        {
        }

        public void EndPanelInfo()
        {
            foreach (UIPanel panel in Panels)
            {
                PanelDockStyle style;
                if (!_dockInfo.TryGetValue(panel.Id, out style)) continue;
                switch (style)
                {
                    case PanelDockStyle.Left: panel.Dock = DockStyle.Left; break;
                    case PanelDockStyle.Right: panel.Dock = DockStyle.Right; break;
                    case PanelDockStyle.Top: panel.Dock = DockStyle.Top; break;
                    case PanelDockStyle.Bottom: panel.Dock = DockStyle.Bottom; break;
                    default: panel.Dock = DockStyle.Fill; break;
                }
            }
        }

        /// <summary>The system colour that stands for a part of the panel look.</summary>
        public Color GetDefaultColor(PanelColors color)
        {
            switch (color)
            {
                case PanelColors.VS2008_HeaderBackground: return SystemColors.ControlLight;
                case PanelColors.VS2008_Text: return SystemColors.ControlText;
                default: return SystemColors.Window;
            }
        }
    }
}
