// Stand-in for Janus.Windows.Ribbon (Janus control suite, not served by any registry): the status bar
// with its label commands and the form adorner, with the members the callers use.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.Ribbon
{
    /// <summary>A command shown in a <see cref="RibbonStatusBar"/>; its text and image show in its label.</summary>
    public class CommandBase : Component
    {
        private string _text = string.Empty;
        private Image _image;
        private Icon _icon;

        internal ToolStripStatusLabel Label { get; } = new ToolStripStatusLabel();

        public string Key { get; set; } = string.Empty;
        public string Name { get; set; } = string.Empty;
        public bool AllowAddToQuickAccessBar { get; set; }

        public string Text
        {
            get { return _text; }
            set { _text = value ?? string.Empty; Label.Text = _text; }
        }

        public Image Image
        {
            get { return _image; }
            set { _image = value; Label.Image = value; }
        }

        public Icon Icon
        {
            get { return _icon; }
            set { _icon = value; if (_image == null) Label.Image = value?.ToBitmap(); }
        }
    }

    public class LabelCommand : CommandBase
    {
    }

    /// <summary>The commands of one side of the status bar.</summary>
    public class CommandCollection : List<CommandBase>
    {
        private readonly RibbonStatusBar _owner;

        internal CommandCollection(RibbonStatusBar owner) { _owner = owner; }

        public new void Add(CommandBase command)
        {
            base.Add(command);
            _owner.Rebuild();
        }

        public new void AddRange(IEnumerable<CommandBase> commands)
        {
            base.AddRange(commands);
            _owner.Rebuild();
        }
    }

    /// <summary>Tool-tip settings of the status bar.</summary>
    public class SuperTipSettings
    {
        public int AutoPopDelay { get; set; } = 5000;
        public ImageList ImageList { get; set; }
    }

    /// <summary>A status strip with commands on the left and on the right.</summary>
    public class RibbonStatusBar : StatusStrip
    {
        private readonly ToolStripStatusLabel _spring = new ToolStripStatusLabel { Spring = true };

        public RibbonStatusBar()
        {
            LeftPanelCommands = new CommandCollection(this);
            RightPanelCommands = new CommandCollection(this);
        }

        public OfficeColorScheme OfficeColorScheme { get; set; }
        public VisualStyle VisualStyle { get; set; }
        public Color OfficeCustomColor { get; set; }
        public CommandCollection LeftPanelCommands { get; }
        public CommandCollection RightPanelCommands { get; }
        public SuperTipSettings SuperTipComponent { get; } = new SuperTipSettings();

        public bool ShowSizeGrip
        {
            get { return SizingGrip; }
            set { SizingGrip = value; }
        }

        public bool ShowToolTips
        {
            get { return ShowItemToolTips; }
            set { ShowItemToolTips = value; }
        }

        internal void Rebuild()
        {
            Items.Clear();
            foreach (CommandBase c in LeftPanelCommands) Items.Add(c.Label);
            Items.Add(_spring);
            foreach (CommandBase c in RightPanelCommands) Items.Add(c.Label);
        }
    }

    /// <summary>Shows the document and application name in the caption of its form.</summary>
    public class OfficeFormAdorner : Component, ISupportInitialize
    {
        private Form _form;
        private string _documentName = string.Empty;
        private string _applicationName = string.Empty;

        public OfficeFormAdorner() { }

        public OfficeFormAdorner(IContainer container)
        {
            container?.Add(this);
        }

        public OfficeColorScheme OfficeColorScheme { get; set; }
        public VisualStyle VisualStyle { get; set; }
        public bool EnableGlassEffect { get; set; }

        public Form Form
        {
            get { return _form; }
            set { _form = value; UpdateCaption(); }
        }

        public string DocumentName
        {
            get { return _documentName; }
            set { _documentName = value ?? string.Empty; UpdateCaption(); }
        }

        public string ApplicationName
        {
            get { return _applicationName; }
            set { _applicationName = value ?? string.Empty; UpdateCaption(); }
        }

        private void UpdateCaption()
        {
            if (_form == null || (_documentName.Length == 0 && _applicationName.Length == 0)) return;
            if (_documentName.Length == 0) _form.Text = _applicationName;
            else if (_applicationName.Length == 0) _form.Text = _documentName;
            else _form.Text = _documentName + " - " + _applicationName;
        }

        public void BeginInit() { }

        public void EndInit() { UpdateCaption(); }
    }
}
