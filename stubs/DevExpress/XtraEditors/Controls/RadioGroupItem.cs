// Stands in for DevExpress.XtraEditors.Controls.RadioGroupItem: one choice of a RadioGroup, its value and caption.
namespace DevExpress.XtraEditors.Controls
{
    public class RadioGroupItem
    {
        public RadioGroupItem() { }

        public RadioGroupItem(object value, string description)
        {
            Value = value;
            Description = description;
        }

        public object Value { get; set; }

        public string Description { get; set; }

        /// <summary>The name accessibility tools read for the choice.</summary>
        public string AccessibleName { get; set; }

        public override string ToString() { return Description ?? string.Empty; }
    }
}
