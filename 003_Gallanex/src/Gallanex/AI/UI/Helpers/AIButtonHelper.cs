/*
 * Opens the script editor dialog for an existing ButtonAI. When the user confirms with OK, it
 * copies every edited setting from the dialog back onto that same button instance and returns it.
 * Cancelling returns null instead, so callers cannot tell a cancelled edit from a missing button.
 */
using Act.Framework;
using Act.UI;
using CustomAIControls;
using DevExpress.XtraEditors;

using DevExpress.XtraReports.UI;
using DevExpress.XtraReports.UserDesigner;
using Gallanex.AI.Common;
using Gallanex.AI.Core;
using Gallanex.AI.UI.forms;
using Gallanex.AI.UI.controls;
using Gallanex.AI.UI.Contracts;
using Gallanex.AI.UI.core;
using Gallanex.AI.UI.Services;
using Gallanex.UI.Common.ControlsFact.FormWait;
using System.ComponentModel;

namespace Gallanex.AI.UI.helpers
{
    internal class AIButtonHelper
    {


        public static ButtonAI EditButton(ActApplication HostApplication, ActFramework HostFramework, HelpersACTData.ACTTableName tableName, string sEntityname, PreferencesAI preferencesAI, bool lShowCustomTables, ButtonAI btn, bool automation, ComponentCollection comps, System.Windows.Forms.Control ctrl)
        {

            // A null button returns before any dialog is created.
            if (btn == null) return null;

            // The dialog receives the button itself so it can start from the button's current
            // values. The literal true, savedPicture false and null preferences are fixed for this
            // path.
            frmScriptEdit frmScript = new frmScriptEdit(HostApplication, HostFramework, tableName, sEntityname, preferencesAI, true, btn, savedPicture: false, preferences: null, ctrl);

            var dialogResult = frmScript.ShowDialog();

            if (dialogResult == System.Windows.Forms.DialogResult.OK)
            {
                btn.ACTCodeSnippet = frmScript.ScriptText;
                btn.IsActive = frmScript.isActive;
                btn.OnNavigate = frmScript.onNavigate;
                btn.IsRunStartup = frmScript.isRunStartup;
                btn.IsRunShutdown = frmScript.isRunShutdown;
                btn.IsActiveFieldChanged = frmScript.isActiveFieldChanged;
                btn.IsActiveFormClose = frmScript.isActiveFormClose;
                btn.IsActiveFormOpen = frmScript.isActiveFormOpen;
                btn.IsRunSchedule = frmScript.isRunSchedule;
                btn.IsRunScheduleFileName = frmScript.isRunScheduleFileName;
                btn.OrderID = frmScript.orderID;



                btn.ImageOptions.Image = frmScript.btnImage;
                btn.Text = frmScript.btnText;
                // ButtonName follows the caption, so changing the button text in the dialog also
                // renames the button.
                btn.ButtonName = frmScript.btnText;
                // RunWizard is cleared on every accepted edit, whatever its previous value.
                btn.RunWizard = false;
            }
            else btn = null;

            // The form is disposed only after all its values have been copied onto the button.
            frmScript.Dispose();


            return btn;
        }

    }
}
