// Stands in for Act.UI.Controls.TextBoxFormat: ACT!'s text box of a formatted field (number, currency, date) on its
// layouts; the product form keeps its quantity, price, cost, discount and total boxes in fields of this type.
namespace Act.UI.Controls
{
    public class TextBoxFormat : System.Windows.Forms.TextBox
    {
        /// <summary>The field value shown (its text; a number or date shows as its text).</summary>
        public object Value
        {
            get { return Text; }
            set { Text = value == null ? "" : System.Convert.ToString(value); }
        }
    }
}
