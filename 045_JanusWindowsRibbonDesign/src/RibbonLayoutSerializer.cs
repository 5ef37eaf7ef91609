/*
 * Supplies the RibbonLayout type to the shared Janus layout serializer, so its base logic handles
 * ribbon layouts.
 */
using System;
using Janus.Windows.Common.Design;
using Janus.Windows.Ribbon;

namespace Janus.Windows.Ribbon.Design
{
    public class RibbonLayoutSerializer : JanusLayoutSerializer
    {
        public RibbonLayoutSerializer()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        protected override Type LayoutType
        {
            get { return typeof(RibbonLayout); }
        }
    }
}
