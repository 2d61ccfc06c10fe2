/*
 * A task bar entry that holds its text, an index into the owning TaskBar's image list, its group
 * and its on-screen bounds, and draws itself inside the group. The bar and the group are assigned
 * from outside through MyParent and MyGroup. UpdatePress sets Hover and redraws when the pointer
 * enters the bounds, and clears the hover state when it leaves. UpdateHover sets pointerOver, and
 * RaiseClick fires Click only while pointerOver is set.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Britevan.Windows.Forms.Design.TaskBar;

namespace Britevan.Windows.Forms.Objects.TaskBar
{
	[DefaultProperty("Text"), Serializable, ToolboxItem(false), DesignTimeVisible(false), Designer("Britevan.Windows.Forms.Design.TaskBar.ObjectDesigner, Britevan.Windows.Forms")]
	public class Item : Component
	{
		private Group group;

		/// <summary>
		/// Set by UpdateHover and cleared by either update method once the pointer is outside;
		/// gates RaiseClick.
		/// </summary>
		private bool pointerOver;

		private string Txt;

		private Britevan.Windows.Forms.TaskBar par;

		private int ImgIndex;

		private Rectangle rect;

		private ClickEventHandler ClickEvent;

		/// <summary>
		/// Set by UpdatePress; selects the hot font and color in PaintItem.
		/// </summary>
		private bool Hover;

		private Rectangle rectPhysical;

		internal Britevan.Windows.Forms.TaskBar MyParent
		{
			get
			{
				return par;
			}
			set
			{
				par = value;
			}
		}

		internal Britevan.Windows.Forms.TaskBar GetParent()
		{
			return MyParent;
		}

		public Item()
		{
			Txt = "New Item";
			rectPhysical = new Rectangle(0, 0, 0, 0);
			rect = new Rectangle(0, 0, 0, 0);
			// -1 means no image, because PaintItem draws an image only for an index of zero or
			// more.
			ImgIndex = -1;
		}

		[DefaultValue("New Item"), Category("Appearance"), Description("Returns / Sets the text of an item object.")]
		public string Text
		{
			get
			{
				return Txt;
			}
			set
			{
				Txt = value;
				// With no parent yet, MyParent is null and the failed refresh is swallowed, so
				// text can be set before the item is attached.
				try
				{
					MyParent.Refresh();
				}
				catch (Exception)
				{
				}
			}
		}

		public virtual event ClickEventHandler Click
		{
			add
			{
				ClickEvent += value;
			}
			remove
			{
				ClickEvent -= value;
			}
		}

		[Description("Returns / Sets the image index of the TaskBar image list used to draw an item image."), Category("Appearance"), DefaultValue(-1), TypeConverter(typeof(System.Windows.Forms.ImageIndexConverter)), Editor(typeof(ImageIndexEditor), typeof(System.Drawing.Design.UITypeEditor))]
		public int ImageIndex
		{
			get
			{
				return ImgIndex;
			}
			set
			{
				ImgIndex = value;
				try
				{
					// A null parent is swallowed the same way here.
					MyParent.Redraw();
				}
				catch (Exception)
				{
				}
			}
		}

		internal void PaintItem(PaintEventArgs e)
		{
			// Nothing is drawn while the group is collapsed.
			if (MyGroup.Expanded)
			{
				StringFormat stringFormat = new StringFormat();
				stringFormat.FormatFlags = StringFormatFlags.NoWrap;
				stringFormat.Trimming = StringTrimming.EllipsisCharacter;
				stringFormat.Alignment = StringAlignment.Near;
				stringFormat.LineAlignment = StringAlignment.Near;
				try
				{
					// Draws when IsExpanded() is false, or when the group bottom plus the animated
					// height reaches 20 pixels below the item's top; for example, a bottom of 100
					// with an animated height of 50 draws items whose top is at most 130.
					if (!MyGroup.IsExpanded() || MyGroup.FindGroupRectangle().Bottom + MyGroup.GetAnimatedHeight() >= Bounds.Top + 20)
					{
						try
						{
							if (ImageIndex >= 0)
							{
								Rectangle destRect = new Rectangle(Bounds.Left + 4, Bounds.Top + 4, 16, 16);
								// A missing image list or an index past its end throws here, and
								// the inner catch skips only the image, so the text is still
								// drawn.
								e.Graphics.DrawImage(MyParent.ImageList.Images[ImageIndex], destRect);
							}
						}
						catch (Exception)
						{
						}
						// Text starts 24 pixels in, to the right of the 16-pixel image at offset
						// 4, and stays on one line, trimmed with an ellipsis.
						RectangleF layoutRectangle = new RectangleF(Bounds.Left + 24, Bounds.Top + 4, Bounds.Width - 24, Bounds.Height);
						if (Hover)
						{
							using (SolidBrush brush = new SolidBrush(MyGroup.ItemHotForeColor))
							{
								e.Graphics.DrawString(Text, MyGroup.ItemHotFont, brush, layoutRectangle, stringFormat);
							}
						}
						else
						{
							using (SolidBrush brush = new SolidBrush(MyGroup.ItemForeColor))
							{
								e.Graphics.DrawString(Text, MyGroup.ItemFont, brush, layoutRectangle, stringFormat);
							}
						}
					}
				}
				catch (Exception)
				{
				}
				// Disposed after the outer catch, so it is released even when drawing throws.
				stringFormat.Dispose();
			}
		}

		internal void RaiseClick(MouseEventArgs e)
		{
			if (pointerOver && ClickEvent != null)
			{
				ClickEvent();
			}
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				try
				{
					// An item without a group fails here, and the failure is swallowed before base
					// disposal runs.
					MyGroup.Items.Remove(MyGroup.Items[MyGroup.Items.IndexOf(this)]);
				}
				catch (Exception)
				{
				}
			}
			base.Dispose(disposing);
		}

		internal void UpdateHover(MouseEventArgs e)
		{
			if (Bounds.Contains(e.X, e.Y))
			{
				if (!pointerOver)
				{
					pointerOver = true;
				}
			}
			else if (pointerOver)
			{
				pointerOver = false;
			}
		}

		internal Rectangle Bounds
		{
			get
			{
				return rectPhysical;
			}
			set
			{
				rectPhysical = value;
			}
		}

		internal Group MyGroup
		{
			get
			{
				return group;
			}
			set
			{
				group = value;
			}
		}

		internal void UpdatePress(MouseEventArgs e)
		{
			if (Bounds.Contains(e.X, e.Y))
			{
				if (!Hover)
				{
					Hover = true;
					// Redraw happens only when the state changes, not on every move inside the
					// bounds.
					MyParent.Redraw();
				}
			}
			else if (Hover || pointerOver)
			{
				// Leaving also clears pointerOver, so RaiseClick does nothing until UpdateHover
				// sees the pointer inside again.
				Hover = false;
				pointerOver = false;
				MyParent.Redraw();
			}
		}

		/// <summary>
		/// Handlers take no arguments, so they cannot see which button was pressed or where.
		/// </summary>
		public delegate void ClickEventHandler();
	}
}
