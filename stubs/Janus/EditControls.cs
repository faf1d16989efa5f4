// Stand-in for Janus.Windows.EditControls (Janus control suite, not served by any registry):
// buttons, check boxes, radio buttons, combo boxes and track bars on the WinForms controls, with the
// members the callers use. The colour scheme and visual style are kept, the WinForms look is drawn.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Janus.Windows.EditControls
{
    public class UIButton : Button
    {
        public Janus.Windows.UI.OfficeColorScheme OfficeColorScheme { get; set; }
        public Janus.Windows.UI.VisualStyle VisualStyle { get; set; }
        public bool HighlightActiveButton { get; set; }

        private System.Drawing.Image _image;
        private System.Drawing.Size _imageSize = System.Drawing.Size.Empty;

        /// <summary>The image, drawn at <see cref="ImageSize"/> when one is set.</summary>
        public new System.Drawing.Image Image
        {
            get { return _image; }
            set { _image = value; ApplyImage(); }
        }

        public System.Drawing.Size ImageSize
        {
            get { return _imageSize.IsEmpty && _image != null ? _image.Size : _imageSize; }
            set { _imageSize = value; ApplyImage(); }
        }

        private void ApplyImage()
        {
            if (_image == null || _imageSize.IsEmpty || _imageSize.Width <= 0 || _imageSize.Height <= 0 || _image.Size == _imageSize)
                base.Image = _image;
            else
                base.Image = new System.Drawing.Bitmap(_image, _imageSize);
        }

        private ImageHorizontalAlignment _imageHorizontalAlignment = ImageHorizontalAlignment.Near;
        private ImageVerticalAlignment _imageVerticalAlignment = ImageVerticalAlignment.Center;

        public ImageHorizontalAlignment ImageHorizontalAlignment
        {
            get { return _imageHorizontalAlignment; }
            set { _imageHorizontalAlignment = value; UpdateImageAlign(); }
        }

        public ImageVerticalAlignment ImageVerticalAlignment
        {
            get { return _imageVerticalAlignment; }
            set { _imageVerticalAlignment = value; UpdateImageAlign(); }
        }

        private void UpdateImageAlign()
        {
            int col = (int)_imageHorizontalAlignment;
            int row = (int)_imageVerticalAlignment;
            System.Drawing.ContentAlignment[,] map =
            {
                { System.Drawing.ContentAlignment.TopLeft, System.Drawing.ContentAlignment.TopCenter, System.Drawing.ContentAlignment.TopRight },
                { System.Drawing.ContentAlignment.MiddleLeft, System.Drawing.ContentAlignment.MiddleCenter, System.Drawing.ContentAlignment.MiddleRight },
                { System.Drawing.ContentAlignment.BottomLeft, System.Drawing.ContentAlignment.BottomCenter, System.Drawing.ContentAlignment.BottomRight },
            };
            ImageAlign = map[row, col];
        }
    }

    public class UICheckBox : CheckBox
    {
        public Janus.Windows.UI.OfficeColorScheme OfficeColorScheme { get; set; }
        public Janus.Windows.UI.VisualStyle VisualStyle { get; set; }
    }

    public class UIRadioButton : RadioButton
    {
        public Janus.Windows.UI.OfficeColorScheme OfficeColorScheme { get; set; }
        public Janus.Windows.UI.VisualStyle VisualStyle { get; set; }
    }

    public class UITrackBar : TrackBar
    {
    }

    /// <summary>Format of a combo box item (only the alpha value is set by the callers).</summary>
    public class UIComboBoxItemFormatStyle
    {
        public int Alpha { get; set; }
    }

    /// <summary>An entry of a <see cref="UIComboBox"/>: shown text and the value it stands for.</summary>
    public class UIComboBoxItem
    {
        public UIComboBoxItem() { }

        public UIComboBoxItem(object value, string text)
        {
            Value = value;
            Text = text;
        }

        public string Text { get; set; } = string.Empty;
        public object Value { get; set; }
        public bool IsSeparator { get; set; }
        public UIComboBoxItemFormatStyle FormatStyle { get; } = new UIComboBoxItemFormatStyle();

        public override string ToString()
        {
            return Text ?? string.Empty;
        }
    }

    /// <summary>The items of a <see cref="UIComboBox"/>: a plain value added becomes an item with that value and text.</summary>
    public class UIComboBoxItemCollection : System.Collections.IEnumerable
    {
        private readonly ComboBox.ObjectCollection _items;

        internal UIComboBoxItemCollection(ComboBox.ObjectCollection items)
        {
            _items = items;
        }

        private static UIComboBoxItem ToItem(object value)
        {
            UIComboBoxItem item = value as UIComboBoxItem;
            return item ?? new UIComboBoxItem(value, value == null ? string.Empty : value.ToString());
        }

        public int Count => _items.Count;

        public UIComboBoxItem this[int index] => (UIComboBoxItem)_items[index];

        public int Add(object value) => _items.Add(ToItem(value));

        public void AddRange(object[] values)
        {
            foreach (object value in values) _items.Add(ToItem(value));
        }

        public void Clear() => _items.Clear();

        public void RemoveAt(int index) => _items.RemoveAt(index);

        public System.Collections.IEnumerator GetEnumerator() => _items.GetEnumerator();
    }

    /// <summary>
    /// A combo box whose items are <see cref="UIComboBoxItem"/>s or plain values. SelectedValue is the
    /// value of the chosen item.
    /// </summary>
    public class UIComboBox : ComboBox
    {
        private ComboStyle _comboStyle = ComboStyle.Combo;
        private UIComboBoxItemCollection _items;

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new UIComboBoxItemCollection Items => _items ?? (_items = new UIComboBoxItemCollection(base.Items));

        public Janus.Windows.UI.OfficeColorScheme OfficeColorScheme { get; set; }
        public Janus.Windows.UI.VisualStyle VisualStyle { get; set; }

        public ComboStyle ComboStyle
        {
            get { return _comboStyle; }
            set
            {
                _comboStyle = value;
                DropDownStyle = value == ComboStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown;
            }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public new object SelectedValue
        {
            get
            {
                UIComboBoxItem uiItem = SelectedItem as UIComboBoxItem;
                return uiItem?.Value;
            }
            set
            {
                for (int i = 0; i < Items.Count; i++)
                {
                    object itemValue = Items[i].Value;
                    if (Equals(itemValue, value) || (itemValue != null && value != null && itemValue.ToString() == value.ToString()))
                    {
                        SelectedIndex = i;
                        return;
                    }
                }
                SelectedIndex = -1;
            }
        }
    }
}

namespace Janus.Windows.GridEX.EditControls
{
    /// <summary>A text box with the Janus border, colour scheme and style properties.</summary>
    public class EditBox : TextBox
    {
        private Janus.Windows.GridEX.BorderStyle _borderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle;

        public Janus.Windows.GridEX.OfficeColorScheme OfficeColorScheme { get; set; }
        public Janus.Windows.GridEX.VisualStyle VisualStyle { get; set; }

        public new Janus.Windows.GridEX.BorderStyle BorderStyle
        {
            get { return _borderStyle; }
            set
            {
                _borderStyle = value;
                switch (value)
                {
                    case Janus.Windows.GridEX.BorderStyle.None:
                        base.BorderStyle = System.Windows.Forms.BorderStyle.None;
                        break;
                    case Janus.Windows.GridEX.BorderStyle.Sunken:
                        base.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
                        break;
                    default:
                        base.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
                        break;
                }
            }
        }
    }
}
