namespace Janus.Windows.ExplorerBar.Design
{
    using System;
    using Janus.Windows.Common.Design;
    /// <summary>
    /// Implements a Custom Layout Serializer for the ExplorerBar UI Control.
    /// </summary>
    public class ExplorerBarLayoutSerializer : JanusLayoutSerializer
    {
        /// <summary>
        /// Registers the resolver so layout types load from the libraries already in the session.
        /// </summary>
        public ExplorerBarLayoutSerializer()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }
        /// <summary>
        /// Gets the type of layout managed by the layout serializer.
        /// </summary>
        protected override Type LayoutType
        {
            get { return typeof(ExplorerBarLayout); }
        }
    }
}
