/*
 * A report-mode ButtonAI that keeps an AiReportResult and a host ActFramework. Its icon loads from
 * an embedded resource, and it shows wrapped text with a drop-down arrow. Clicking runs no code.
 */
using DevExpress.XtraEditors;
using System.IO;
using Act.Framework;
using Gallanex.AI;

namespace CustomAIControls
{
    public class ButtonReport : ButtonAI
    {
        private AiReportResult _AiReportResult;

        public AiReportResult aiReportResult
        {
            get { return _AiReportResult; }
            set { _AiReportResult = value; }
        }

        /// <summary>
        /// The parameterless form passes a null host framework.
        /// </summary>
        public ButtonReport() : this(null) { }

        public ButtonReport(ActFramework hostFramework)
        {
            this.HostFramework = hostFramework;

            this.Cursor = System.Windows.Forms.Cursors.Hand;

            // Layout and appearance
            using (Stream s = typeof(ButtonAI).Assembly.GetManifestResourceStream("ReportMode_16x16.png"))
            {
                // If the resource is missing, the stream is null and no image is set. The Bitmap
                // copy keeps the image usable after the stream and the stream-backed image are
                // disposed.
                if (s != null) using (System.Drawing.Image img = System.Drawing.Image.FromStream(s)) ImageOptions.Image = new System.Drawing.Bitmap(img);
            }


            Name = "ButtonAi";
            Size = new System.Drawing.Size(130, 40);
            Appearance.Options.UseTextOptions = true;
            Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
            DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show;


        }

        // No behavioral code runs on click
        protected override void OnButtonClick() { }
    }
}
