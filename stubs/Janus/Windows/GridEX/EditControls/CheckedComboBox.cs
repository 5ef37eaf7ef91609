// Stands in for Janus.Windows.GridEX.EditControls.CheckedComboBox: a combo box whose drop-down holds a
// grid of check boxes; kept as the WinForms ComboBox with the layout and settings the code sets.
namespace Janus.Windows.GridEX.EditControls
{
    public class CheckedComboBox : System.Windows.Forms.ComboBox
    {
        /// <summary>The layout of the drop-down's grid.</summary>
        public Janus.Windows.GridEX.GridEXLayout DesignTimeLayout { get; set; }

        public bool SaveSettings { get; set; }

        /// <summary>The border drawn round the box, as set.</summary>
        public Janus.Windows.GridEX.BorderStyle BorderStyle { get; set; }

        /// <summary>The box's style, as set; DropDownList makes the text picked only.</summary>
        public Janus.Windows.GridEX.ComboStyle ComboStyle
        {
            get { return comboStyle; }
            set
            {
                comboStyle = value;
                DropDownStyle = value == Janus.Windows.GridEX.ComboStyle.DropDownList ? System.Windows.Forms.ComboBoxStyle.DropDownList : System.Windows.Forms.ComboBoxStyle.DropDown;
            }
        }
        private Janus.Windows.GridEX.ComboStyle comboStyle = Janus.Windows.GridEX.ComboStyle.Combo;

        /// <summary>The data member the checked values are read from.</summary>
        public string ValuesDataMember { get; set; }
    }
}
