using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Windows.Forms;

namespace Host
{
    /// <summary>
    /// The root designer that MyTopLevelComponent names in its Designer attribute (no folder holds it):
    /// when the designer's "new grapher" document opens a MyTopLevelComponent as its root, the design
    /// surface shows this designer's view, a plain Windows Forms control naming the root component.
    /// </summary>
    public class MyRootDesigner : ComponentDesigner, IRootDesigner
    {
        private RootDesignerView _view;

        ViewTechnology[] IRootDesigner.SupportedTechnologies
        {
            get { return new ViewTechnology[] { ViewTechnology.Default }; }
        }

        object IRootDesigner.GetView(ViewTechnology technology)
        {
            if (technology != ViewTechnology.Default)
                throw new ArgumentException("Not a supported view technology", "technology");
            if (_view == null)
                _view = new RootDesignerView(this);
            return _view;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && _view != null)
            {
                _view.Dispose();
                _view = null;
            }
            base.Dispose(disposing);
        }

        /// <summary>The view: a white surface that writes the root component's site name.</summary>
        private class RootDesignerView : Control
        {
            private readonly MyRootDesigner _designer;

            public RootDesignerView(MyRootDesigner designer)
            {
                _designer = designer;
                BackColor = Color.White;
                Dock = DockStyle.Fill;
            }

            protected override void OnPaint(PaintEventArgs pe)
            {
                base.OnPaint(pe);
                ISite site = _designer.Component == null ? null : _designer.Component.Site;
                string name = site == null ? string.Empty : site.Name;
                TextRenderer.DrawText(pe.Graphics, name, Font, new Point(8, 8), ForeColor);
            }
        }
    }
}
