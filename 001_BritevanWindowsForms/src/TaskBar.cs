using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Britevan.Windows.Forms.Design.TaskBar;
using Britevan.Windows.Forms.Objects.TaskBar;

namespace Britevan.Windows.Forms
{
	/// <summary>
	/// An Explorer-style task pane: groups of clickable items, each group under a header that
	/// collapses and expands it.
	/// </summary>
	[DefaultProperty("Groups"), Designer(typeof(TaskBarDesigner))]
	public class TaskBar : Control
	{
		/// <summary>
		/// Per theme: bar, header, header text, group body, item text, hot item text.
		/// </summary>
		private static readonly Color[,] ThemeColors = new Color[,]
		{
			{ Color.FromArgb(123, 162, 231), Color.FromArgb(198, 211, 247), Color.FromArgb(33, 93, 198), Color.FromArgb(214, 223, 247), Color.FromArgb(33, 93, 198), Color.FromArgb(66, 142, 255) },
			{ Color.FromArgb(204, 217, 173), Color.FromArgb(224, 231, 184), Color.FromArgb(86, 102, 45), Color.FromArgb(246, 246, 236), Color.FromArgb(86, 102, 45), Color.FromArgb(114, 146, 29) },
			{ Color.FromArgb(196, 200, 212), Color.FromArgb(214, 215, 224), Color.FromArgb(63, 61, 61), Color.FromArgb(240, 241, 245), Color.FromArgb(63, 61, 61), Color.FromArgb(126, 124, 124) }
		};

		private List<Group> groups;

		private ImageList imgList;

		private mNumTheme theme;

		private Color headerBackCol;

		private Color headerForeCol;

		private Color groupBackCol;

		public TaskBar()
		{
			groups = new List<Group>();
			SetStyle(ControlStyles.ResizeRedraw, true);
			SetStyle(ControlStyles.DoubleBuffer, true);
			SetStyle(ControlStyles.AllPaintingInWmPaint, true);
			SetStyle(ControlStyles.UserPaint, true);
			Themes = mNumTheme.Blue;
		}

		[Category("Data"), Description("The groups of the TaskBar, top to bottom."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public List<Group> Groups
		{
			get
			{
				return groups;
			}
		}

		[Category("Appearance"), Description("Returns / Sets the image list the items draw their images from.")]
		public ImageList ImageList
		{
			get
			{
				return imgList;
			}
			set
			{
				imgList = value;
				Redraw();
			}
		}

		/// <summary>
		/// Every theme but Custom sets the bar's colours and its groups' item colours; Custom keeps
		/// the colours set through the properties.
		/// </summary>
		[DefaultValue(mNumTheme.Blue), Category("Appearance"), Description("Returns / Sets the colour theme of the TaskBar.")]
		public mNumTheme Themes
		{
			get
			{
				return theme;
			}
			set
			{
				theme = value;
				if (value != mNumTheme.Custom)
				{
					BackColor = ThemeColors[(int)value, 0];
					headerBackCol = ThemeColors[(int)value, 1];
					headerForeCol = ThemeColors[(int)value, 2];
					groupBackCol = ThemeColors[(int)value, 3];
				}
				Redraw();
			}
		}

		[Category("Appearance"), Description("Returns / Sets the colour of the group headers (Custom theme).")]
		public Color HeaderBackColor
		{
			get
			{
				return headerBackCol;
			}
			set
			{
				headerBackCol = value;
				Redraw();
			}
		}

		[Category("Appearance"), Description("Returns / Sets the colour of the group header text (Custom theme).")]
		public Color HeaderForeColor
		{
			get
			{
				return headerForeCol;
			}
			set
			{
				headerForeCol = value;
				Redraw();
			}
		}

		[Category("Appearance"), Description("Returns / Sets the colour behind the items of a group (Custom theme).")]
		public Color GroupBackColor
		{
			get
			{
				return groupBackCol;
			}
			set
			{
				groupBackCol = value;
				Redraw();
			}
		}

		public void Redraw()
		{
			Invalidate();
		}

		/// <summary>
		/// Lays the groups out top to bottom and hands each item its TaskBar, group and place.
		/// </summary>
		private void Arrange()
		{
			int top = 12;
			foreach (Group group in groups)
			{
				if (theme != mNumTheme.Custom)
				{
					group.ItemForeColor = ThemeColors[(int)theme, 4];
					group.ItemHotForeColor = ThemeColors[(int)theme, 5];
				}
				top = group.Arrange(this, top);
			}
		}

		/// <summary>
		/// Mouse moves, from the control at run time and from TaskBarDesigner at design time.
		/// </summary>
		public void ItemMouseMove(MouseEventArgs e)
		{
			Arrange();
			foreach (Group group in groups)
			{
				foreach (Item item in group.Items)
				{
					item.UpdatePress(e);
					item.UpdateHover(e);
				}
			}
		}

		/// <summary>
		/// A left click on a header collapses or expands its group; one on an item raises its Click.
		/// </summary>
		public void ItemClicked(MouseEventArgs e)
		{
			if (e.Button != MouseButtons.Left)
			{
				return;
			}
			ItemMouseMove(e);
			foreach (Group group in groups)
			{
				if (group.FindGroupRectangle().Contains(e.X, e.Y))
				{
					group.Expanded = !group.Expanded;
					return;
				}
				foreach (Item item in group.Items.ToArray())
				{
					item.RaiseClick(e);
				}
			}
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			Arrange();
			using (StringFormat stringFormat = new StringFormat())
			using (SolidBrush headerBack = new SolidBrush(headerBackCol), headerFore = new SolidBrush(headerForeCol), groupBack = new SolidBrush(groupBackCol))
			{
				stringFormat.FormatFlags = StringFormatFlags.NoWrap;
				stringFormat.Trimming = StringTrimming.EllipsisCharacter;
				stringFormat.LineAlignment = StringAlignment.Center;
				foreach (Group group in groups)
				{
					Rectangle rect = group.FindGroupRectangle();
					e.Graphics.FillRectangle(headerBack, rect);
					e.Graphics.DrawString(group.Text, group.Font, headerFore, new RectangleF(rect.Left + 8, rect.Top, rect.Width - 8, rect.Height), stringFormat);
					e.Graphics.FillRectangle(groupBack, rect.Left, rect.Bottom, rect.Width, group.GetAnimatedHeight());
					foreach (Item item in group.Items)
					{
						item.PaintItem(e);
					}
				}
			}
			base.OnPaint(e);
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			ItemMouseMove(e);
			base.OnMouseMove(e);
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			ItemClicked(e);
			base.OnMouseDown(e);
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			// (-1,-1) lies outside every item, so leaving the bar clears every hover state.
			ItemMouseMove(new MouseEventArgs(MouseButtons.None, 0, -1, -1, 0));
			base.OnMouseLeave(e);
		}

		public enum mNumTheme
		{
			Blue,
			OliveGreen,
			Silver,
			Custom
		}
	}
}
