namespace Renvaren.Controls.SmartGrid.Design
{
	using System;
	using System.ComponentModel.Design;
	using System.Drawing;
	using System.Windows.Forms;

	/// <summary>
	/// Asks for another name when the designer cannot add a column or style under its own: shows
	/// why, takes the new name and accepts it only when no other component of the form has it.
	/// </summary>
	internal class ColumnName : Form
	{
		private readonly IDesignerHost m_host;
		private readonly TextBox m_name;
		private readonly Label m_message;

		public ColumnName(IDesignerHost host, string message, string typeName)
		{
			m_host = host;
			Text = typeName + " name";
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MinimizeBox = MaximizeBox = false;
			StartPosition = FormStartPosition.CenterParent;
			ClientSize = new Size(300, 110);

			m_message = new Label();
			m_message.Text = message;
			m_message.SetBounds(8, 8, 284, 36);
			m_name = new TextBox();
			m_name.SetBounds(8, 48, 284, 20);
			Button ok = new Button();
			ok.Text = "OK";
			ok.SetBounds(136, 78, 75, 23);
			ok.Click += new EventHandler(Ok_Click);
			Button cancel = new Button();
			cancel.Text = "Cancel";
			cancel.DialogResult = DialogResult.Cancel;
			cancel.SetBounds(217, 78, 75, 23);
			Controls.AddRange(new Control[] { m_message, m_name, ok, cancel });
			AcceptButton = ok;
			CancelButton = cancel;
		}

		/// <summary>
		/// The name typed in the dialog.
		/// </summary>
		public new string Name
		{
			get { return m_name.Text; }
			set { m_name.Text = value; }
		}

		private void Ok_Click(object sender, EventArgs e)
		{
			string name = m_name.Text.Trim();
			if (name.Length == 0 || (m_host != null && m_host.Container.Components[name] != null))
			{
				m_message.Text = "The name '" + name + "' is empty or already in use.";
				return;
			}
			m_name.Text = name;
			DialogResult = DialogResult.OK;
		}
	}
}
