// Stands in for DevExpress.XtraCharts.Wizard.ChartWizard (outside code that can't be had): the chart wizard: a dialog over a chart's series (name and view) that the user closes with OK or Cancel.
namespace DevExpress.XtraCharts.Wizard
{
    public class ChartWizard
    {
        private readonly ChartControl chart;

        public ChartWizard(ChartControl chart) { this.chart = chart; }

        /// <summary>The size of the wizard's window.</summary>
        public System.Drawing.Size Size { get; set; } = new System.Drawing.Size(360, 260);

        /// <summary>Where the splitter between the tasks and the chart lies, in percent of the width (the stand-in shows one list).</summary>
        public double SplitterPositionPercentage { get; set; }

        public System.Windows.Forms.DialogResult ShowDialog()
        {
            using (var form = new System.Windows.Forms.Form { Text = "Chart Wizard", StartPosition = System.Windows.Forms.FormStartPosition.CenterParent, Size = Size })
            {
                var list = new System.Windows.Forms.ListBox { Dock = System.Windows.Forms.DockStyle.Fill };
                foreach (Series s in chart.Series) list.Items.Add(s.Name + " (" + s.View + ")");
                var ok = new System.Windows.Forms.Button { Text = "OK", DialogResult = System.Windows.Forms.DialogResult.OK, Dock = System.Windows.Forms.DockStyle.Bottom };
                var cancel = new System.Windows.Forms.Button { Text = "Cancel", DialogResult = System.Windows.Forms.DialogResult.Cancel, Dock = System.Windows.Forms.DockStyle.Bottom };
                form.Controls.Add(list);
                form.Controls.Add(ok);
                form.Controls.Add(cancel);
                form.AcceptButton = ok;
                form.CancelButton = cancel;
                return form.ShowDialog();
            }
        }
    }
}
