using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms.Design;
using Britevan.Windows.Forms.Objects.TaskBar;

namespace Britevan.Windows.Forms.Design.TaskBar
{
	internal class ImageIndexEditor : UITypeEditor
	{
		private int iIndex;

		private IWindowsFormsEditorService ed;

		/// <summary>
		/// Opens the image drop-down, then writes the picked index straight onto the Item and
		/// returns it, so a host that sets the returned value keeps the pick.
		/// </summary>
		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			if (context != null && context.Instance != null && provider != null)
			{
				ed = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
				if (ed != null)
				{
					ImageListDropDown imageListDropDown = new ImageListDropDown();
					imageListDropDown.ImageSelected += OnSelectImage;
					// This assumes the value is a boxed int; any other type throws here.
					iIndex = (int)value;
					Item item = (Item)context.Instance;
					// If the item has no parent or image list, the drop-down keeps a null list and
					// paints at height zero.
					try
					{
						imageListDropDown.ImageList = item.GetParent().ImageList;
					}
					catch (Exception)
					{
					}
					// The height fits every image row plus the "(None)" row before the host sizes its
					// drop-down to it; with no image list it stays tiny.
					imageListDropDown.Height = imageListDropDown.ImageList == null ? 1 : 18 * imageListDropDown.ImageList.Images.Count + 18;
					ed.DropDownControl(imageListDropDown);
					// Without a pick, iIndex keeps its starting value, so closing with no choice
					// leaves the index unchanged.
					item.ImageIndex = iIndex;
					value = iIndex;
				}
			}
			return value;
		}

		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			if (context != null && context.Instance != null)
			{
				return UITypeEditorEditStyle.DropDown;
			}
			return base.GetEditStyle(context);
		}

		protected virtual void SetEditorProps(ImageListDropDown editingInstance, ImageListDropDown editor)
		{
		}

		public override void PaintValue(PaintValueEventArgs e)
		{
			Item item = (Item)e.Context.Instance;
			// Negative indexes mean "no image", so no preview is drawn for them, nor for an index
			// the bar's image list does not hold.
			if (e.Value != null && (int)e.Value >= 0 && item.GetParent() != null && item.GetParent().ImageList != null && (int)e.Value < item.GetParent().ImageList.Images.Count)
			{
				e.Graphics.DrawImage(item.GetParent().ImageList.Images[(int)e.Value], e.Bounds);
			}
			base.PaintValue(e);
		}

		private void OnSelectImage(object image, int i)
		{
			// Records the choice and closes the drop-down, which lets EditValue continue past
			// DropDownControl.
			iIndex = i;
			if (ed != null)
			{
				ed.CloseDropDown();
			}
		}

		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			return true;
		}
	}
}
