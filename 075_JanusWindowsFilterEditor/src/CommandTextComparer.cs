/*
 * Sorts UICommand objects alphabetically by their Text, for non-generic sorting through IComparer.
 */
using System;
using System.Collections;
namespace Janus.Windows.FilterEditor
{
	internal class CommandTextComparer:IComparer
	{
		internal CommandTextComparer()
		{}
		#region IComparer Members

		public int Compare(object x, object y)
		{
			// A null on either side makes the pair compare as equal instead of throwing.
			if(x==null||y== null )
				return 0;
			Janus.Windows.UI.CommandBars.UICommand firstCommand = (Janus.Windows.UI.CommandBars.UICommand)x;
			Janus.Windows.UI.CommandBars.UICommand secondCommand = (Janus.Windows.UI.CommandBars.UICommand)y;
			// Culture-sensitive comparison, where a null Text sorts first.
			return String.Compare( firstCommand.Text,secondCommand.Text);
		}

		#endregion
	}
}
