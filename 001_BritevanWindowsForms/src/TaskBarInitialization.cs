/*
 * Builds a fixed-size About dialog that shows the TaskBar type's full name and its assembly
 * version, with an OK button that closes it.
 */
using System;
using System.Windows.Forms;

namespace Britevan.Windows.Forms
{
	/// <summary>
	/// The About window of the TaskBar, shown by the designer's "About." verb.
	/// </summary>
	public class TaskBarInitialization : Form
	{
		public TaskBarInitialization()
		{
			Label label = new Label();
			label.Dock = DockStyle.Fill;
			label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			label.Text = typeof(TaskBar).FullName + "\nVersion " + typeof(TaskBar).Assembly.GetName().Version;
			Button button = new Button();
			button.Dock = DockStyle.Bottom;
			button.Text = "OK";
			button.Click += OnOk;
			// With Fill docking, the label takes whatever room the bottom-docked button leaves, so
			// the text stays centred above the button.
			Controls.Add(label);
			Controls.Add(button);
			Text = "About TaskBar";
			FormBorderStyle = FormBorderStyle.FixedDialog;
			StartPosition = FormStartPosition.CenterScreen;
			ClientSize = new System.Drawing.Size(300, 120);
		}

		private void OnOk(object sender, EventArgs e)
		{
			Close();
		}
	}
}
