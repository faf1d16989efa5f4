namespace Renvaren.Controls.SmartGrid
{
	using System;
	using System.ComponentModel;
	using System.Drawing;
	using System.Reflection;
	using System.Windows.Forms;

	/// <summary>
	/// Gives the grid one way to drive its scroll bars: the standard HScrollBar/VScrollBar or any
	/// control set in SmartGrid.HScrollBar/VScrollBar that has the scroll bar's Value, Minimum,
	/// Maximum, SmallChange and LargeChange properties and a ValueChanged event. The wrapper
	/// raises ValueChanged, Resize and VisibleChanged with itself as the sender.
	/// </summary>
	internal class ScrollbarWrapper
	{
		private readonly Control m_bar;
		private readonly ScrollOrientation m_orientation;
		private readonly PropertyDescriptorCollection m_props;
		private readonly EventDescriptor m_valueChangedEvent;
		private Delegate m_valueChangedHandler;

		public event EventHandler ValueChanged;
		public event EventHandler Resize;
		public event ScrollVisibleEventHandler VisibleChanged;

		public ScrollbarWrapper(Control scrollBar, ScrollOrientation orientation)
		{
			m_bar = scrollBar;
			m_orientation = orientation;
			m_props = TypeDescriptor.GetProperties(scrollBar);
			m_valueChangedEvent = TypeDescriptor.GetEvents(scrollBar)["ValueChanged"];
		}

		/// <summary>
		/// The wrapped control.
		/// </summary>
		public Control ScrollBar
		{
			get { return m_bar; }
		}

		public ScrollOrientation Orientation
		{
			get { return m_orientation; }
		}

		private int GetInt(string name)
		{
			PropertyDescriptor pd = m_props[name];
			return pd != null ? Convert.ToInt32(pd.GetValue(m_bar)) : 0;
		}

		private void SetInt(string name, int value)
		{
			PropertyDescriptor pd = m_props[name];
			if (pd != null && !pd.IsReadOnly)
				pd.SetValue(m_bar, value);
		}

		public int Value
		{
			get { return GetInt("Value"); }
			set { SetInt("Value", value); }
		}

		public int Minimum
		{
			get { return GetInt("Minimum"); }
			set { SetInt("Minimum", value); }
		}

		public int Maximum
		{
			get { return GetInt("Maximum"); }
			set { SetInt("Maximum", value); }
		}

		public int SmallChange
		{
			get { return GetInt("SmallChange"); }
			set { SetInt("SmallChange", value); }
		}

		public int LargeChange
		{
			get { return GetInt("LargeChange"); }
			set { SetInt("LargeChange", value); }
		}

		public Rectangle Bounds
		{
			get { return m_bar.Bounds; }
			set { m_bar.Bounds = value; }
		}

		public DockStyle Dock
		{
			get { return m_bar.Dock; }
			set { m_bar.Dock = value; }
		}

		public int Width
		{
			get { return m_bar.Width; }
		}

		public int Height
		{
			get { return m_bar.Height; }
		}

		public bool Visible
		{
			get { return m_bar.Visible; }
			set { m_bar.Visible = value; }
		}

		public bool TabStop
		{
			get { return m_bar.TabStop; }
			set { m_bar.TabStop = value; }
		}

		public void BringToFront()
		{
			m_bar.BringToFront();
		}

		/// <summary>
		/// Puts the scroll bar into the parent's controls and starts passing on its events.
		/// </summary>
		public void Attach(Control parent)
		{
			parent.Controls.Add(m_bar);
			m_bar.Resize += new EventHandler(Bar_Resize);
			m_bar.VisibleChanged += new EventHandler(Bar_VisibleChanged);
			if (m_valueChangedEvent != null && m_valueChangedHandler == null)
			{
				MethodInfo mi = typeof(ScrollbarWrapper).GetMethod("Bar_ValueChanged", BindingFlags.Instance | BindingFlags.NonPublic);
				m_valueChangedHandler = Delegate.CreateDelegate(m_valueChangedEvent.EventType, this, mi);
				m_valueChangedEvent.AddEventHandler(m_bar, m_valueChangedHandler);
			}
		}

		/// <summary>
		/// Takes the scroll bar out of its parent and stops passing on its events.
		/// </summary>
		public void Detach()
		{
			m_bar.Resize -= new EventHandler(Bar_Resize);
			m_bar.VisibleChanged -= new EventHandler(Bar_VisibleChanged);
			if (m_valueChangedHandler != null)
			{
				m_valueChangedEvent.RemoveEventHandler(m_bar, m_valueChangedHandler);
				m_valueChangedHandler = null;
			}
			if (m_bar.Parent != null)
				m_bar.Parent.Controls.Remove(m_bar);
		}

		private void Bar_ValueChanged(object sender, EventArgs e)
		{
			if (ValueChanged != null)
				ValueChanged(this, e);
		}

		private void Bar_Resize(object sender, EventArgs e)
		{
			if (Resize != null)
				Resize(this, e);
		}

		private void Bar_VisibleChanged(object sender, EventArgs e)
		{
			if (VisibleChanged != null)
				VisibleChanged(this, new ScrollVisibleEventArgs(m_bar.Visible));
		}
	}
}
