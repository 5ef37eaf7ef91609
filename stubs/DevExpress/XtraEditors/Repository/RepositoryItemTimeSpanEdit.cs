// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemTimeSpanEdit (outside code that can't be had): a
// TimeSpanEdit's settings: its buttons and mask (RepositoryItemTimeEdit's), the least and greatest span it takes,
// and whether days may be typed.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemTimeSpanEdit : RepositoryItemTimeEdit
    {
        private System.TimeSpan minValue = System.TimeSpan.Zero;
        private System.TimeSpan maxValue = System.TimeSpan.MaxValue;

        /// <summary>The least span the editor takes (a smaller one is raised to it).</summary>
        public System.TimeSpan MinValue
        {
            get { return minValue; }
            set { minValue = value; }
        }

        /// <summary>The greatest span the editor takes (a greater one is lowered to it).</summary>
        public System.TimeSpan MaxValue
        {
            get { return maxValue; }
            set { maxValue = value; }
        }

        /// <summary>Whether a typed span may hold days ("1.02:30"); where not, typed days are dropped.</summary>
        public bool AllowEditDays { get; set; } = true;
    }
}
