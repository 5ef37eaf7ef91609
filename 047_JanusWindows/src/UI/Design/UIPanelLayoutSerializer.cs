/*
 * Layout serializer for dock panels: it only reports UIPanelLayout as the layout type to the
 * shared base serializer, and hooks assembly-loading events when constructed.
 */
using System;
using System.Drawing.Design;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Windows.Forms.Design;
using Janus.Windows.Common.Design;
using Janus.Windows.UI.Dock;

namespace Janus.Windows.UI.Design
{
	public class UIPanelLayoutSerializer : JanusLayoutSerializer
	{
        public UIPanelLayoutSerializer() { AssemblyLoaderHelper.AttachCurrentDomainEvents(); }
		protected override Type LayoutType
		{
			get { return typeof(UIPanelLayout); }
		}
	}
}
