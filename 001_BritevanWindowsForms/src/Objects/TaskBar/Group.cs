using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Britevan.Windows.Forms.Objects.TaskBar
{
	[DefaultProperty("Text"), Serializable, ToolboxItem(false), DesignTimeVisible(false), Designer("Britevan.Windows.Forms.Design.TaskBar.ObjectDesigner, Britevan.Windows.Forms")]
	public class Group : Component
	{
		private string Txt;

		private Font fnt;

		private Font itemFnt;

		private Font itemHotFnt;

		private Color itemForeCol;

		private Color itemHotForeCol;

		private List<Item> items;

		private bool expanded;

		private int animHeight;

		private Rectangle rect;

		private Britevan.Windows.Forms.TaskBar par;

		private Timer timer;

		public Group()
		{
			Txt = "New Group";
			fnt = new Font(Control.DefaultFont, FontStyle.Bold);
			itemFnt = Control.DefaultFont;
			itemHotFnt = new Font(Control.DefaultFont, FontStyle.Underline);
			itemForeCol = SystemColors.ControlText;
			itemHotForeCol = SystemColors.HotTrack;
			items = new List<Item>();
			expanded = true;
			rect = new Rectangle(0, 0, 0, 0);
			timer = new Timer();
			timer.Interval = 15;
			timer.Tick += OnAnimate;
		}

		[DefaultValue("New Group"), Category("Appearance"), Description("Returns / Sets the header text of a group object.")]
		public string Text
		{
			get
			{
				return Txt;
			}
			set
			{
				Txt = value;
			}
		}

		[Category("Appearance"), Description("Returns / Sets the font of the group header.")]
		public Font Font
		{
			get
			{
				return fnt;
			}
			set
			{
				fnt = value;
			}
		}

		[Category("Appearance"), Description("Returns / Sets the font of the group's items.")]
		public Font ItemFont
		{
			get
			{
				return itemFnt;
			}
			set
			{
				itemFnt = value;
			}
		}

		[Category("Appearance"), Description("Returns / Sets the font of the item under the pointer.")]
		public Font ItemHotFont
		{
			get
			{
				return itemHotFnt;
			}
			set
			{
				itemHotFnt = value;
			}
		}

		[Category("Appearance"), Description("Returns / Sets the text colour of the group's items (Custom theme).")]
		public Color ItemForeColor
		{
			get
			{
				return itemForeCol;
			}
			set
			{
				itemForeCol = value;
			}
		}

		[Category("Appearance"), Description("Returns / Sets the text colour of the item under the pointer (Custom theme).")]
		public Color ItemHotForeColor
		{
			get
			{
				return itemHotForeCol;
			}
			set
			{
				itemHotForeCol = value;
			}
		}

		[Category("Data"), Description("The items of the group."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public List<Item> Items
		{
			get
			{
				return items;
			}
		}

		/// <summary>
		/// Collapsing hides the items at once; expanding opens the group step by step, and the
		/// TaskBar repaints at each step.
		/// </summary>
		[DefaultValue(true), Category("Behavior"), Description("Returns / Sets whether the group shows its items.")]
		public bool Expanded
		{
			get
			{
				return expanded;
			}
			set
			{
				if (expanded != value)
				{
					expanded = value;
					animHeight = 0;
					timer.Enabled = value;
					if (par != null)
					{
						par.Redraw();
					}
				}
			}
		}

		/// <summary>
		/// True while the group is animating open, that is while its timer runs.
		/// </summary>
		public bool IsExpanded()
		{
			return timer.Enabled;
		}

		/// <summary>
		/// The header rectangle, as the TaskBar last laid it out.
		/// </summary>
		public Rectangle FindGroupRectangle()
		{
			return rect;
		}

		/// <summary>
		/// The height of the group's body below its header: growing while it animates open, zero
		/// when collapsed.
		/// </summary>
		public int GetAnimatedHeight()
		{
			if (timer.Enabled)
			{
				return animHeight;
			}
			return expanded ? BodyHeight() : 0;
		}

		private int BodyHeight()
		{
			return items.Count * 24 + 8;
		}

		/// <summary>
		/// Lays the header out at top, a 24-pixel row per item below it (no place while collapsed),
		/// and returns where the next group starts.
		/// </summary>
		internal int Arrange(Britevan.Windows.Forms.TaskBar bar, int top)
		{
			par = bar;
			rect = new Rectangle(12, top, bar.Width - 24, 25);
			for (int i = 0; i < items.Count; i++)
			{
				items[i].MyParent = bar;
				items[i].MyGroup = this;
				items[i].Bounds = expanded ? new Rectangle(rect.Left + 8, rect.Bottom + 4 + 24 * i, rect.Width - 16, 24) : Rectangle.Empty;
			}
			return rect.Bottom + GetAnimatedHeight() + 12;
		}

		private void OnAnimate(object sender, EventArgs e)
		{
			animHeight += 8;
			if (animHeight >= BodyHeight())
			{
				timer.Stop();
			}
			if (par != null)
			{
				par.Redraw();
			}
		}
	}
}
