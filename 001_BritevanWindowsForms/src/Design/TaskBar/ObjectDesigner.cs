/*
 * Gives a component one design-time "About." verb whose handler does nothing; each read of Verbs
 * builds a new one-verb collection.
 */
using System;
using System.ComponentModel.Design;

namespace Britevan.Windows.Forms.Design.TaskBar
{
	public class ObjectDesigner : System.ComponentModel.Design.ComponentDesigner
	{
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

		private void OnVerbSelect(object sender, EventArgs e)
		{
		}
	}
}
