// Stands in for DevExpress.XtraEditors.Mask.MaskProperties (outside code that can't be had): an editor's input
// mask (the pattern and its kind), kept as set.
namespace DevExpress.XtraEditors.Mask
{
    public class MaskProperties
    {
        private string editMask = string.Empty;

        public string EditMask
        {
            get { return editMask; }
            set { editMask = value ?? string.Empty; }
        }

        public MaskType MaskType { get; set; }

        public bool UseMaskAsDisplayFormat { get; set; }
    }
}
