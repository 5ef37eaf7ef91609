/*
 * Layout serializer for TimeLine that attaches the assembly resolve handler when created and,
 * through its LayoutType override, tells the JanusLayoutSerializer base to work with
 * TimeLineLayout.
 */
using System;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Janus.Windows.Common.Design;
using Janus.Windows.TimeLine;

namespace Janus.Windows.TimeLine.Design
{
    public class TimeLineLayoutSerializer : JanusLayoutSerializer
    {
        public TimeLineLayoutSerializer()
            : base()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }
        
        protected override Type LayoutType
        {
            get { return typeof(TimeLineLayout); }
        }
    }
}
