/*
 * Design-time designer for the TaskBar control. It passes left-button presses and mouse moves on
 * the design surface to the bar's item handling. A mouse leave is reported as a move to (-1, -1),
 * a point off the control. It also offers an "About." verb that opens a TaskBarInitialization
 * window.
 */
using System;
using System.ComponentModel.Design;

namespace Britevan.Windows.Forms.Design.TaskBar
{
	public class TaskBarDesigner : System.Windows.Forms.Design.ControlDesigner
	{
		public TaskBarDesigner()
		{
		}

		protected override void WndProc(ref System.Windows.Forms.Message m)
		{
			Britevan.Windows.Forms.TaskBar taskBar = (Britevan.Windows.Forms.TaskBar)base.Control;
			// LParam of a mouse message packs client coordinates, and Point(int) takes x from the
			// low 16 bits and y from the high 16 bits; for example, 0x00140005 gives (5, 20).
			System.Drawing.Point point = new System.Drawing.Point((int)m.LParam.ToInt64());
			// Messages are told apart by searching the text that Message.ToString gives, which
			// names the message in brackets.
			if (m.ToString().IndexOf("(WM_LBUTTONDOWN)") != -1)
			{
				taskBar.ItemClicked(new System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, point.X, point.Y, 0));
			}
			else if (m.ToString().IndexOf("(WM_LBUTTONUP)") == -1 && m.ToString().IndexOf("(WM_MOUSEMOVE") != -1)
			{
				taskBar.ItemMouseMove(new System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, point.X, point.Y, 0));
				base.WndProc(ref m);
			}
			// Every message, presses included, still reaches the base designer.
			base.WndProc(ref m);
		}

		public override DesignerVerbCollection Verbs
		{
			get
			{
				DesignerVerb verb = new DesignerVerb("About.", OnVerbSelect);
				DesignerVerbCollection designerVerbCollection = new DesignerVerbCollection();
				designerVerbCollection.Add(verb);
				return designerVerbCollection;
			}
		}

		protected override void OnMouseLeave()
		{
			Britevan.Windows.Forms.TaskBar taskBar = (Britevan.Windows.Forms.TaskBar)base.Control;
			// A move with zero clicks at (-1, -1) places the pointer outside the control.
			taskBar.ItemMouseMove(new System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 0, -1, -1, 0));
		}

		private void OnVerbSelect(object sender, EventArgs e)
		{
			// Each choice of the verb creates a new TaskBarInitialization and calls Show on it.
			Britevan.Windows.Forms.TaskBarInitialization taskBarInitialization = new Britevan.Windows.Forms.TaskBarInitialization();
			taskBarInitialization.Show();
		}
	}
}
