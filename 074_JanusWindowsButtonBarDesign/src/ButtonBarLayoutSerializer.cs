/*
 * Layout serializer for ButtonBar: it installs the assembly-resolve hook and points the base
 * serializer at ButtonBarLayout.
 */
using System;


namespace Janus.Windows.ButtonBar.Design
{
	/// <summary>
	/// Custom Layout Serializer for ButtonBar.
	/// </summary>
	public class ButtonBarLayoutSerializer: Janus.Windows.Common.Design.JanusLayoutSerializer
	{
		public ButtonBarLayoutSerializer()
		{
			AssemblyLoaderHelper.AttachCurrentDomainEvents();
		}

		protected override Type LayoutType
		{
			get { return typeof(Janus.Windows.ButtonBar.ButtonBarLayout); }
		}
	}
}
