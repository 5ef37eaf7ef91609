// Stands in for Janus.Windows.Common.Design.JanusLayoutSerializer: the code serializer that the
// layout serializers of each control derive from; they name the layout type they handle.
using System;
using System.ComponentModel.Design.Serialization;

namespace Janus.Windows.Common.Design
{
    public abstract class JanusLayoutSerializer : CodeDomSerializer
    {
        protected abstract Type LayoutType { get; }
    }
}
