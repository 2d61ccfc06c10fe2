/*
 * Runs a TaskBar in a shown form through raw window messages, then checks what it paints and which
 * item Click handlers fire. Each test starts with a new form, a new bar and two groups. Group A
 * holds items A0 and A1, group B holds B0 and B1, and a click on any item adds its name to a
 * shared list. Hover checks look for red pixels: each group's hot colour is red, and the bar's
 * Custom theme keeps it. Later tests put a bar on a design surface and exercise the designer
 * verbs, the image-index editor and its converter.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Britevan.Windows.Forms.Design.TaskBar;
using Britevan.Windows.Forms.Objects.TaskBar;
using Xunit;

namespace Britevan.Windows.Forms.Tests
{
	public class TaskBarTests : IDisposable
	{
		private const int WM_PAINT = 0x0F, WM_MOUSEMOVE = 0x200, WM_LBUTTONDOWN = 0x201, WM_MOUSELEAVE = 0x2A3;

		private readonly Form form = new Form();

		private readonly TaskBar bar = new TaskBar();

		private readonly Group first;

		private readonly Group second;

		private readonly List<string> clicks = new List<string>();

		public TaskBarTests()
		{
			first = NewGroup("A");
			second = NewGroup("B");
			bar.Groups.AddRange(new Group[] { first, second });
			bar.Dock = DockStyle.Left;
			bar.Width = 200;
			// Custom stops Arrange from replacing each group's red hot colour with a theme colour.
			bar.Themes = TaskBar.mNumTheme.Custom;
			form.Controls.Add(bar);
			form.Show();
			// Painting now runs Arrange, so every group rectangle and item Bounds used by the
			// tests is set before any test reads it.
			bar.Refresh();
		}

		public void Dispose()
		{
			form.Dispose();
		}

		private Group NewGroup(string name)
		{
			Group group = new Group();
			group.ItemHotForeColor = Color.Red;
			for (int i = 0; i < 2; i++)
			{
				Item item = new Item();
				item.Text = name + i;
				item.Click += delegate { clicks.Add(item.Text); };
				group.Items.Add(item);
			}
			return group;
		}

		/// <summary>
		/// Hands a mouse or paint message at (x, y) to the control as its window would.
		/// </summary>
		private static void Send(Control control, int msg, int x, int y)
		{
			// lParam holds y in the high word and x in the low word; wParam 1 marks the left
			// button as down. For example, (42, 22) packs to 22 << 16 | 42.
			Message m = Message.Create(control.Handle, msg, msg == WM_LBUTTONDOWN ? (IntPtr)1 : IntPtr.Zero, (IntPtr)((y << 16) | x));
			// Going through WindowTarget rather than calling OnMouseMove directly lets a
			// design-time designer intercept the message, just as it would for a real window.
			control.WindowTarget.OnMessage(ref m);
		}

		private static Point In(Rectangle place)
		{
			// Moves 30 pixels right and 10 down from the top-left corner, which stays inside a
			// 25-pixel header or a 24-pixel item row.
			return new Point(place.Left + 30, place.Top + 10);
		}

		private static void Send(Control control, int msg, Point at)
		{
			Send(control, msg, at.X, at.Y);
		}

		private static bool Shows(Control control, Rectangle area, Color colour)
		{
			using (Bitmap bitmap = new Bitmap(control.Width, control.Height))
			{
				control.DrawToBitmap(bitmap, new Rectangle(Point.Empty, control.Size));
				for (int x = area.Left; x < area.Right; x++)
				{
					for (int y = area.Top; y < area.Bottom; y++)
					{
						Color pixel = bitmap.GetPixel(x, y);
						// Matches any pixel whose R, G and B together differ from the colour by
						// less than 48, so anti-aliased text still counts; the first match ends
						// the scan.
						if (Math.Abs(pixel.R - colour.R) + Math.Abs(pixel.G - colour.G) + Math.Abs(pixel.B - colour.B) < 48)
						{
							return true;
						}
					}
				}
			}
			return false;
		}

		[Fact]
		public void LeftClickOnItemRaisesOnlyItsClick()
		{
			Point item = In(second.Items[1].Bounds);
			Send(bar, WM_MOUSEMOVE, item);
			Send(bar, WM_LBUTTONDOWN, item);
			// A right button makes ItemClicked return at once, and the click near the bar's bottom
			// edge hits no item, so only B1 may appear.
			bar.ItemClicked(new MouseEventArgs(MouseButtons.Right, 1, item.X, item.Y, 0));
			Send(bar, WM_LBUTTONDOWN, 100, bar.Height - 5);
			Assert.Equal(new[] { "B1" }, clicks);
		}

		[Fact]
		public void HoverDrawsHotColourUntilPointerMovesOffOrLeavesTheBar()
		{
			Rectangle item = first.Items[0].Bounds;
			Send(bar, WM_MOUSEMOVE, In(item));
			Assert.True(Shows(bar, item, Color.Red));
			Send(bar, WM_MOUSEMOVE, In(first.Items[1].Bounds));
			Assert.False(Shows(bar, item, Color.Red));
			Assert.True(Shows(bar, first.Items[1].Bounds, Color.Red));
			// OnMouseLeave ignores the message position and sends (-1, -1), so (0, 0) here has no
			// effect on the result.
			Send(bar, WM_MOUSELEAVE, 0, 0);
			Assert.False(Shows(bar, first.Items[1].Bounds, Color.Red));
		}

		[Fact]
		public void EachThemePaintsItsColoursAndCustomKeepsTheSetOnes()
		{
			Rectangle header = first.FindGroupRectangle();
			List<int> seen = new List<int>();
			foreach (TaskBar.mNumTheme theme in new[] { TaskBar.mNumTheme.Blue, TaskBar.mNumTheme.OliveGreen, TaskBar.mNumTheme.Silver })
			{
				bar.Themes = theme;
				// DrawToBitmap repaints, and that repaint runs Arrange, which applies the theme's
				// item colours; the header must show the theme colour, and no two themes may share
				// one.
				Assert.True(Shows(bar, header, bar.HeaderBackColor));
				Assert.DoesNotContain(bar.HeaderBackColor.ToArgb(), seen);
				seen.Add(bar.HeaderBackColor.ToArgb());
			}
			Assert.NotEqual(Color.Red, first.ItemHotForeColor);
			bar.Themes = TaskBar.mNumTheme.Custom;
			bar.HeaderBackColor = Color.Lime;
			first.ItemHotForeColor = Color.Red;
			// Setting Custom a second time must keep the Lime header and the red hot colour that
			// were set by hand.
			bar.Themes = TaskBar.mNumTheme.Custom;
			Assert.True(Shows(bar, header, Color.Lime));
			Assert.Equal(Color.Red, first.ItemHotForeColor);
		}

		[Fact]
		public void HeaderClickCollapsesAndAnimatedExpandBringsItemsBack()
		{
			Point header = In(first.FindGroupRectangle());
			Point item = In(first.Items[1].Bounds);
			int secondTop = second.FindGroupRectangle().Top;
			Send(bar, WM_LBUTTONDOWN, header);
			// The first header click collapses group A, so layout gives its items empty Bounds and
			// a click at A1's old place raises nothing.
			Send(bar, WM_LBUTTONDOWN, item);
			Assert.Empty(clicks);
			Assert.True(second.FindGroupRectangle().Top < secondTop);
			Send(bar, WM_LBUTTONDOWN, header);
			Assert.True(first.IsExpanded());
			DateTime end = DateTime.Now.AddSeconds(10);
			// Pumps messages so the 15 ms timer can tick: two items make a body of 2 × 24 + 8 = 56
			// pixels, which takes 7 ticks of 8.
			while (first.IsExpanded() && DateTime.Now < end)
			{
				Application.DoEvents();
			}
			Send(bar, WM_LBUTTONDOWN, item);
			Assert.Equal(new[] { "A1" }, clicks);
			Assert.Equal(secondTop, second.FindGroupRectangle().Top);
		}

		[Fact]
		public void DisposedItemLeavesItsGroup()
		{
			Item item = first.Items[0];
			item.Dispose();
			Assert.DoesNotContain(item, first.Items);
			// The test expects disposing an item to remove it from its group, leaving one of the
			// two.
			Assert.Single(first.Items);
		}

		[Fact]
		public void DesignerRoutesMouseToTheBarAndItsVerbOpensAbout()
		{
			DesignSurface surface = new DesignSurface();
			surface.BeginLoad(typeof(Form));
			IDesignerHost host = (IDesignerHost)surface.GetService(typeof(IDesignerHost));
			TaskBar designed = (TaskBar)host.CreateComponent(typeof(TaskBar));
			designed.Size = bar.Size;
			designed.Themes = TaskBar.mNumTheme.Custom;
			// The same size gives the same layout, so item Bounds read from the run-time bar also
			// hold for this bar. Custom keeps group A's red hot colour.
			designed.Groups.Add(first);
			((Form)host.RootComponent).Controls.Add(designed);
			Rectangle item = first.Items[0].Bounds;
			// A paint message with a position must lay the bar out and raise no click.
			Send(designed, WM_PAINT, In(item));
			Assert.Empty(clicks);
			Send(designed, WM_MOUSEMOVE, In(item));
			Assert.True(Shows(designed, item, Color.Red));
			Send(designed, WM_LBUTTONDOWN, In(item));
			Assert.Equal(new[] { "A0" }, clicks);
			Send(designed, WM_MOUSELEAVE, 0, 0);
			Assert.False(Shows(designed, item, Color.Red));

			host.GetDesigner(designed).Verbs[0].Invoke();
			// The About dialog is taken to be the most recently opened form.
			Form about = Application.OpenForms[Application.OpenForms.Count - 1];
			Assert.IsType<TaskBarInitialization>(about);
			about.Close();
			surface.Dispose();
		}

		[Fact]
		public void GroupsAndItemsOfferAnAboutVerbThatOpensNothing()
		{
			DesignSurface surface = new DesignSurface();
			surface.BeginLoad(typeof(Form));
			IDesignerHost host = (IDesignerHost)surface.GetService(typeof(IDesignerHost));
			int open = Application.OpenForms.Count;
			foreach (Type type in new[] { typeof(Group), typeof(Item) })
			{
				DesignerVerbCollection verbs = host.GetDesigner(host.CreateComponent(type)).Verbs;
				Assert.Equal("About.", verbs[0].Text);
				// Invoking each verb must open no form, so the open-form count stays the same.
				verbs[0].Invoke();
			}
			Assert.Equal(open, Application.OpenForms.Count);
			surface.Dispose();
		}

		/// <summary>
		/// The editor service and context a property grid hands in; its drop-down clicks the
		/// drop-down at y, or closes with no pick when y is negative.
		/// </summary>
		private class EditorHost : ITypeDescriptorContext, IWindowsFormsEditorService
		{
			private readonly Item item;

			private readonly int y;

			public EditorHost(Item item, int y)
			{
				this.item = item;
				this.y = y;
			}

			public IContainer Container { get { return null; } }
			public object Instance { get { return item; } }
			public PropertyDescriptor PropertyDescriptor { get { return null; } }
			public bool OnComponentChanging() { return true; }
			public void OnComponentChanged() { }
			/// <summary>
			/// Returns itself for every service type, so the editor receives this object as its
			/// editor service.
			/// </summary>
			public object GetService(Type serviceType) { return this; }
			public void CloseDropDown() { }
			public DialogResult ShowDialog(Form dialog) { return DialogResult.None; }

			public void DropDownControl(Control control)
			{
				if (y >= 0)
				{
					// Left-clicks the dropped control at (5, y), which stands in for the user
					// picking a row.
					Send(control, WM_LBUTTONDOWN, 5, y);
				}
			}
		}

		private static object Edit(ImageIndexEditor editor, Item item, int y, int value)
		{
			EditorHost host = new EditorHost(item, y);
			return editor.EditValue(host, host, value);
		}

		[Fact]
		public void ImageIndexEditorSetsPickedRowOrNoneAndPaintsThePick()
		{
			ImageIndexEditor editor = new ImageIndexEditor();
			Item item = first.Items[0];
			Assert.Equal(-1, Edit(editor, item, 0, -1));
			ImageList images = new ImageList();
			foreach (Color colour in new[] { Color.Red, Color.Lime, Color.Blue })
			{
				Bitmap image = new Bitmap(16, 16);
				using (Graphics graphics = Graphics.FromImage(image))
				{
					graphics.Clear(colour);
				}
				images.Images.Add(image);
			}
			bar.ImageList = images;
			// The test treats drop-down rows as 18 pixels high: y 23 falls in the second row
			// (index 1), and y 59 falls in the fourth row, below the three images, where the pick
			// gives -1.
			Assert.Equal(1, Edit(editor, item, 18 + 5, -1));
			Assert.Equal(1, item.ImageIndex);
			// A negative y closes the drop-down without a pick, so the starting value 1 comes back
			// unchanged.
			Assert.Equal(1, Edit(editor, item, -1, 1));
			Assert.Equal(1, item.ImageIndex);
			Assert.Equal(-1, Edit(editor, item, 18 * 3 + 5, 1));
			Assert.Equal(-1, item.ImageIndex);

			Bitmap preview = new Bitmap(20, 20);
			using (Graphics graphics = Graphics.FromImage(preview))
			{
				editor.PaintValue(new System.Drawing.Design.PaintValueEventArgs(new EditorHost(item, -1), 2, graphics, new Rectangle(0, 0, 20, 20)));
			}
			// Painting value 2 must draw the third, blue image into the preview.
			Assert.Equal(Color.Blue.ToArgb(), preview.GetPixel(10, 10).ToArgb());
		}

		[Fact]
		public void ImageIndexConverterShowsNullAsNone()
		{
			Britevan.Windows.Forms.Design.TaskBar.ImageIndexConverter converter = new Britevan.Windows.Forms.Design.TaskBar.ImageIndexConverter();
			// The context and culture are both null here, so the converter must rely only on the
			// value it is given.
			Assert.Equal("(none)", converter.ConvertTo(null, null, null, typeof(string)));
			Assert.Equal("3", converter.ConvertTo(null, null, 3, typeof(string)));
		}
	}
}
