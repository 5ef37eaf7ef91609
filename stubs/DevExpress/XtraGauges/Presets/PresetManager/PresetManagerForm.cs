// Stands in for DevExpress.XtraGauges.Presets.PresetManager.PresetManagerForm (outside code that can't be had): the
// window where the user picks a preset layout for a gauge control; the presets it offers are the control's gauges
// as they are (the stand-in ships no preset library).
namespace DevExpress.XtraGauges.Presets.PresetManager
{
    public class PresetManagerForm : System.Windows.Forms.Form
    {
        private readonly DevExpress.XtraGauges.Win.GaugeControl gaugeControl;

        public PresetManagerForm(DevExpress.XtraGauges.Win.GaugeControl gaugeControl)
        {
            this.gaugeControl = gaugeControl;
            Text = "Preset Manager";
            StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            Size = new System.Drawing.Size(320, 220);
            var list = new System.Windows.Forms.ListBox { Dock = System.Windows.Forms.DockStyle.Fill };
            foreach (DevExpress.XtraGauges.Base.IGauge g in gaugeControl.Gauges) list.Items.Add(g.Name ?? "");
            var ok = new System.Windows.Forms.Button { Text = "OK", DialogResult = System.Windows.Forms.DialogResult.OK, Dock = System.Windows.Forms.DockStyle.Bottom };
            var cancel = new System.Windows.Forms.Button { Text = "Cancel", DialogResult = System.Windows.Forms.DialogResult.Cancel, Dock = System.Windows.Forms.DockStyle.Bottom };
            Controls.Add(list);
            Controls.Add(ok);
            Controls.Add(cancel);
            AcceptButton = ok;
            CancelButton = cancel;
        }

        /// <summary>The preset chosen: the gauge control's current layout.</summary>
        public GaugePreset TargetPreset
        {
            get
            {
                string file = System.IO.Path.GetTempFileName();
                try
                {
                    gaugeControl.SaveLayoutToXml(file);
                    return new GaugePreset(System.IO.File.ReadAllBytes(file));
                }
                finally { System.IO.File.Delete(file); }
            }
        }
    }
}
