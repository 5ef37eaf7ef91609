/*
 * Supplies the code behind an About form that also hosts research, report, script and tab buttons.
 * On load it gives those buttons their icons from ResourceLoader. Modifying a script reads the
 * focused row of the events grid, finds the matching button in the current script layout's ".ai"
 * file, lets the user edit a copy of it, and writes the result back before calling
 * LoadPreferencesEvents. The New and Delete script buttons only check input and show messages
 * pointing the user to the Ai Studio.
 */
using System;
using System.Data;
using System.Drawing;
using System.Runtime;
using System.Runtime.InteropServices.ComTypes;
using System.Windows.Forms;
using Act.Framework;
using Act.UI;
using Act.UI.LayoutDesigner;
using CustomAIControls;
using DevExpress.Utils;
using DevExpress.XtraBars;
using DevExpress.XtraBars.Docking;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraGrid.Menu;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraPrinting.Control;
using DevExpress.XtraReports.Parameters;
using DevExpress.XtraReports.UI;
using static Gallanex.AI.Common.HelpersACTData;
using Gallanex.AI.Configuration;
using Gallanex.AI.Listeners;
using Gallanex.AI.Messages;
using Gallanex.AI.UI.helpers;
using Gallanex.UI.Common;
using static Enumerators;
using System.Net.Http;

namespace Gallanex.AI.UI.forms
{
    public partial class frmAbout : Form
    {
        private void frmAbout_Load(object sender, EventArgs e)
        {           
            // Several icon keys are reused across sections, so New, Modify and Delete look the
            // same in research, report and script toolbars.
            btnResearchNew.ImageOptions.Image = ResourceLoader.GetBitmap("icon-new-doc-16");
            btnResearchModify.ImageOptions.Image = ResourceLoader.GetBitmap("icon-edit-16");
            btnResearchDelete.ImageOptions.Image = ResourceLoader.GetBitmap("icon-delete-16");            
            
            btnReportNew.ImageOptions.Image = ResourceLoader.GetBitmap("icon-new-doc-16");
            btnReportModify.ImageOptions.Image = ResourceLoader.GetBitmap("icon-edit-16");
            btnReportRun.ImageOptions.Image = ResourceLoader.GetBitmap("icon-run-16");
            btnReportDelete.ImageOptions.Image = ResourceLoader.GetBitmap("icon-delete-16");
            ddReportStyles.ImageOptions.Image = ResourceLoader.GetBitmap("icon_styles_16x16");
           

            btnScriptNew.ImageOptions.Image = ResourceLoader.GetBitmap("icon-new-doc-16");
            btnScriptModify.ImageOptions.Image = ResourceLoader.GetBitmap("icon-edit-16");
            btnScriptDelete.ImageOptions.Image = ResourceLoader.GetBitmap("icon-delete-16");
            

            btnTabAbout.ImageOptions.Image = ResourceLoader.GetBitmap("icon-about-16");
            btnTabResearch.ImageOptions.Image = ResourceLoader.GetBitmap("ResearchMode_24x24");
            btnTabDesign.ImageOptions.Image = ResourceLoader.GetBitmap("DesignMode_24x24");
            btnTabReports.ImageOptions.Image = ResourceLoader.GetBitmap("ReportMode_24x24");
            btnTabPrompt.ImageOptions.Image = ResourceLoader.GetBitmap("Compose_Suggestions_16x16");
            btnTabSupport.ImageOptions.Image = ResourceLoader.GetBitmap("Compose_Microphone_16x16");
        }

        private void btnScriptModify_Click(object sender, EventArgs e)
        {
            try
            {
                // The cast gives null if the main view is not a GridView, and the null-conditional
                // then makes the row null too, so both cases end at the same prompt.
                var grdView = this.gridEvents.MainView as GridView;
                var row = grdView?.GetFocusedRow() as DataRowView;
                if (row == null)
                {
                    MessageBox.Show("Please select a row.", "Impact AI Studio");
                    return;
                }
                // The stored file is the current Script layout's fileName with ".ai" added, so a
                // layout named "Actions" is read from "Actions.ai".
                var path = HostApplication.UILayoutDesignerManager.GetCurrentLayout(LayoutDesigner.LayoutType.Script).fileName;
                path += ".ai";

                // The focused row's ID column is the key used to find the stored button in that
                // file.
                var buttonToUpdate = ActionsLayoutHelper.GetButtonFromLayout(path, row["ID"].ToString());
                // A fresh ActionDesign button receives the stored settings, so the editor works on
                // a copy rather than on the object read from the file.
                ButtonAI button = ButtonHelpers.CreateButtonFromType(AiDesignMode.ActionDesign);
                ActionsLayoutHelper.ApplyButtonInfo(button, buttonToUpdate);

                button = AIButtonHelper.EditButton(HostApplication, HostFramework, ACTTableName.CONTACT, "CONTACT", Preferences, true, button, false, null, this.Parent);
                // A null result from EditButton skips the save and the reload, leaving the file as
                // it was.
                if (button != null)
                {
                    ActionsLayoutHelper.SaveButtonToLayout(path, button);
                    LoadPreferencesEvents();
                }
            }
            catch (Exception ex)
            {
                // Any exception from the lookup, the edit or the save ends here and is shown as an
                // error box instead of leaving the handler.
                MessageBox.Show(ex.Message, "Impact AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            return;
        }

        private void btnScriptDelete_Click(object sender, EventArgs e)
        {
            // Uses the same focused-row check as Modify, but a selected row only produces a
            // message and nothing is removed.
            var grdView = this.gridEvents.MainView as GridView;
            var row = grdView?.GetFocusedRow() as DataRowView;
            if (row == null)
            {
                MessageBox.Show("Please select a row.", "Impact AI Studio");
                return;
            }
            else
                MessageBox.Show("Please use the Ai Studio to remove.", "Impact AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
            return;
        }

        private void btnScriptNew_Click(object sender, EventArgs e)
        {
            MessageBox.Show("Please use the Ai Studio prompt to create.", "Impact AI Studio", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
            return;
        }

        private void lnkRegistration_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            
        }

        private void Linkbuild_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
           
        }

        protected override void Dispose(bool disposing)
        {
            // Only the managed path (disposing true) releases the designer's components container,
            // and the base Form cleanup runs in every case.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
