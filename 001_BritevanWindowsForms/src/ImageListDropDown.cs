/*
 * A list control that draws one 18-pixel row per image in its image list, followed by a "(None)"
 * row. Each image row holds a bordered thumbnail and the image's index. Mouse moves record the
 * hovered row in CurImage, and the repaint marks that row with a focus rectangle. A press on an
 * image row raises ImageSelected with the image and its index, and a press on the "(None)" row
 * raises it with null and -1.
 */
using System;

namespace Britevan.Windows.Forms
{
	internal class ImageListDropDown : System.Windows.Forms.Control
	{
		private object _SelectedImage;

		/// <summary>
		/// One-based hovered row: 0 means none, 1 to Count means the image at CurImage - 1, and
		/// Count + 1 means the "(None)" row.
		/// </summary>
		private int CurImage;

		private System.Windows.Forms.ImageList _ImageList;

		private ImageSelectedHandler ImageSelectedEvent;

		protected override void OnMouseLeave(EventArgs e)
		{
			CurImage = 0;
			base.Refresh();
		}

		protected override void OnPaint(System.Windows.Forms.PaintEventArgs e)
		{
			if (ImageList == null)
			{
				// With no image list, the control shrinks to zero height and draws nothing.
				base.Height = 0;
				return;
			}
			// Height is recomputed on every paint as one row per image plus the "(None)" row; for
			// example, 3 images give 72 pixels.
			base.Height = 18 * ImageList.Images.Count + 18;
			for (int i = 0; i < ImageList.Images.Count; i++)
			{
				if (CurImage - 1 == i)
				{
					System.Drawing.Rectangle hotRow = new System.Drawing.Rectangle(1, 18 * i, base.Width - 2, 18);
					System.Windows.Forms.ControlPaint.DrawFocusRectangle(e.Graphics, hotRow);
				}
				// Each thumbnail is scaled to 24 by 16, drawn one pixel below its row top, then
				// framed in black.
				ImageList.Draw(e.Graphics, 1, 18 * i + 1, 24, 16, i);
				System.Drawing.Rectangle imageBorder = new System.Drawing.Rectangle(1, 18 * i + 1, 24, 16);
				System.Windows.Forms.ControlPaint.DrawBorder(e.Graphics, imageBorder, System.Drawing.Color.Black, System.Windows.Forms.ButtonBorderStyle.Solid);
				System.Drawing.Font font = new System.Drawing.Font("Arial", 10f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 1);
				e.Graphics.DrawString(i.ToString(), font, System.Drawing.Brushes.Black, 30f, 18 * i);
				font.Dispose();
			}
			// A CurImage of Count + 1 marks the "(None)" row as hovered.
			if (CurImage - 1 == ImageList.Images.Count)
			{
				System.Drawing.Rectangle noneRow = new System.Drawing.Rectangle(1, 18 * ImageList.Images.Count, base.Width - 2, 18);
				System.Windows.Forms.ControlPaint.DrawFocusRectangle(e.Graphics, noneRow);
			}
			System.Drawing.Rectangle noneBorder = new System.Drawing.Rectangle(1, 18 * ImageList.Images.Count + 1, 24, 16);
			System.Windows.Forms.ControlPaint.DrawBorder(e.Graphics, noneBorder, System.Drawing.Color.Black, System.Windows.Forms.ButtonBorderStyle.Solid);
			System.Drawing.Font noneFont = new System.Drawing.Font("Arial", 10f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 1);
			e.Graphics.DrawString("(None)", noneFont, System.Drawing.Brushes.Black, 30f, 18 * ImageList.Images.Count);
			noneFont.Dispose();
		}

		protected override void OnMouseMove(System.Windows.Forms.MouseEventArgs e)
		{
			CurImage = 0;
			// Without an image list there are no rows, as OnPaint also finds.
			if (ImageList == null)
			{
				return;
			}
			for (int i = 0; i < ImageList.Images.Count; i++)
			{
				// Only y from 18i+1 to 18i+16 hits row i, so y = 17 and y = 18 fall between rows 0
				// and 1 and leave CurImage at 0.
				if (e.Y >= 18 * i + 1 && e.Y < 18 * i + 17)
				{
					CurImage = i + 1;
				}
			}
			// Any point from the top of the "(None)" row down to the control's bottom counts as
			// that row.
			if (e.Y >= 18 * ImageList.Images.Count && e.Y < base.Height)
			{
				CurImage = ImageList.Images.Count + 1;
			}
			// Repaints on every move, even when the hovered row has not changed.
			base.Refresh();
		}

		public object SelectedImage
		{
			get
			{
				return _SelectedImage;
			}
			set
			{
				_SelectedImage = value;
			}
		}

		public virtual event ImageSelectedHandler ImageSelected
		{
			add
			{
				ImageSelectedEvent += value;
			}
			remove
			{
				ImageSelectedEvent -= value;
			}
		}

		protected override void OnMouseDown(System.Windows.Forms.MouseEventArgs e)
		{
			CurImage = 0;
			if (ImageList == null)
			{
				return;
			}
			for (int i = 0; i < ImageList.Images.Count; i++)
			{
				if (e.Y >= 18 * i + 1 && e.Y < 18 * i + 17)
				{
					// SelectedImage is set before handlers run, and the method returns as soon as
					// the event is raised.
					SelectedImage = ImageList.Images[i];
					if (ImageSelectedEvent != null)
					{
						ImageSelectedEvent(ImageList.Images[i], i);
						return;
					}
				}
			}
			if (e.Y >= 18 * ImageList.Images.Count && e.Y < base.Height)
			{
				SelectedImage = null;
				if (ImageSelectedEvent != null)
				{
					// An index of -1 marks the "(None)" choice; Item also uses -1 as its no-image
					// default.
					ImageSelectedEvent(null, -1);
					return;
				}
			}
		}

		public ImageListDropDown()
		{
			CurImage = 0;
			_SelectedImage = null;
			// Double buffering, with all painting done in WM_PAINT by the control itself, keeps
			// the Refresh on each mouse move from flickering; ResizeRedraw repaints the control
			// when it is resized.
			SetStyle(System.Windows.Forms.ControlStyles.ResizeRedraw, true);
			SetStyle(System.Windows.Forms.ControlStyles.DoubleBuffer, true);
			SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint, true);
			SetStyle(System.Windows.Forms.ControlStyles.UserPaint, true);
		}

		public System.Windows.Forms.ImageList ImageList
		{
			get
			{
				return _ImageList;
			}
			set
			{
				_ImageList = value;
			}
		}

		/// <summary>
		/// Receives the chosen image, or null for "(None)", together with its index, or -1.
		/// </summary>
		public delegate void ImageSelectedHandler(object Image, int imageNumber);
	}
}
