// Stands in for DevExpress.XtraReports.UserDesigner.XRDesignRibbonControllerResources (outside code that can't
// be had): the report designer ribbon's pictures, which are not to be had: blank placeholders of the sizes the
// ribbon draws them at (16 x 16 small, 32 x 32 large).
namespace DevExpress.XtraReports.UserDesigner
{
    public static class XRDesignRibbonControllerResources
    {
        private static System.Drawing.Image Blank(int size)
        {
            return new System.Drawing.Bitmap(size, size);
        }

        public static System.Drawing.Image Modify_report { get { return Blank(32); } }
        public static System.Drawing.Image RibbonUserDesigner_NewReport { get { return Blank(16); } }
        public static System.Drawing.Image RibbonUserDesigner_NewReportLarge { get { return Blank(32); } }
        public static System.Drawing.Image Dashboard { get { return Blank(32); } }
        public static System.Drawing.Image ReportDesignerSingle { get { return Blank(32); } }

        /// <summary>The report wizard's picture (054's frmWizard), large.</summary>
        public static System.Drawing.Image RibbonUserDesigner_NewReportWizardLarge { get { return Blank(32); } }
    }
}
