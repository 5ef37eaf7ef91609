// Stands in for Janus.Windows.GridEX.EditControls.NumericEditBox (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.GridEX.EditControls
{
    public class NumericEditBox : System.Windows.Forms.TextBox
    {
        public NumericEditFormatMask FormatMask { get; set; }

        /// <summary>Digits after the decimal point that Value writes (-1: as given).</summary>
        public int DecimalDigits { get; set; } = -1;

        /// <summary>Aligns the text as the grid's TextAlignment names it (Near = left).</summary>
        public TextAlignment TextAlignment
        {
            get { return TextAlign == System.Windows.Forms.HorizontalAlignment.Right ? TextAlignment.Far : TextAlign == System.Windows.Forms.HorizontalAlignment.Center ? TextAlignment.Center : TextAlignment.Near; }
            set { TextAlign = value == TextAlignment.Far ? System.Windows.Forms.HorizontalAlignment.Right : value == TextAlignment.Center ? System.Windows.Forms.HorizontalAlignment.Center : System.Windows.Forms.HorizontalAlignment.Left; }
        }

        /// <summary>The number the text holds (0 when it holds none); setting it writes the text.</summary>
        private readonly EditControlStyle controlStyle = new EditControlStyle();

        /// <summary>How the box's buttons look.</summary>
        public EditControlStyle ControlStyle { get { return controlStyle; } }

        public Janus.Windows.GridEX.VisualStyle VisualStyle { get; set; }

        /// <summary>Raised when the number in the box changes (its text is edited or Value is set).</summary>
        public event System.EventHandler ValueChanged;

        protected override void OnTextChanged(System.EventArgs e)
        {
            base.OnTextChanged(e);
            if (ValueChanged != null) ValueChanged(this, e);
        }

        /// <summary>The type Value hands the number out as (Decimal where not set).</summary>
        public Janus.Windows.GridEX.NumericEditValueType ValueType { get; set; }

        public object Value
        {
            get
            {
                decimal d;
                if (!decimal.TryParse(Text, System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, out d)) d = 0m;
                switch (ValueType)
                {
                    case Janus.Windows.GridEX.NumericEditValueType.Int16: return (short)System.Math.Round(d);
                    case Janus.Windows.GridEX.NumericEditValueType.Int32: return (int)System.Math.Round(d);
                    case Janus.Windows.GridEX.NumericEditValueType.Int64: return (long)System.Math.Round(d);
                    case Janus.Windows.GridEX.NumericEditValueType.Double: return (double)d;
                    case Janus.Windows.GridEX.NumericEditValueType.Single: return (float)d;
                    default: return d;
                }
            }
            set { Text = value == null ? "" : DecimalDigits >= 0 && value is System.IConvertible && !(value is string) ? System.Math.Round(System.Convert.ToDecimal(value, System.Globalization.CultureInfo.CurrentCulture), DecimalDigits).ToString("F" + DecimalDigits, System.Globalization.CultureInfo.CurrentCulture) : System.Convert.ToString(value, System.Globalization.CultureInfo.CurrentCulture); }
        }
    }
}
