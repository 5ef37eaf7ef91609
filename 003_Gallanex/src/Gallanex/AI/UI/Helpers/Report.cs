/*
 * Manages AI-generated DevExpress reports inside the host ACT application. Create builds a report
 * from an AI result and two preference values; Modify loads a .repx layout plus its companion file
 * (the layout path with ".ai" appended) and opens the ribbon designer; Run shows a report in a
 * preview form; Delete removes both files. The designer gets a SaveCommandHandler that writes the
 * layout back to the report's own path, and an "Add Report Fields" ribbon button. That button goes
 * through ReportFieldEditor, which re-reads the companion file and rebuilds the designer's field
 * list. Most failures are shown through Errors.ShowError and turned into a null or false result
 * rather than thrown.
 */
using Act.FileManager;
using Act.Framework;
using Act.UI;
using Act.UI.Forms;
using DevExpress.XtraBars;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraEditors;
using DevExpress.XtraReports.UI;
using DevExpress.XtraReports.UserDesigner;
using Gallanex.AI.Common;
using Gallanex.AI.Core;
using Gallanex.AI.Helpers;
using Gallanex.AI.Reports;
using Gallanex.AI.UI.controls;
using Gallanex.AI.UI.forms;
using Gallanex.UI.Common.ControlsFact.FormWait;
using static Enumerators;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using static DevExpress.XtraPrinting.Native.ExportOptionsPropertiesNames;

#pragma warning disable 618

namespace Gallanex.AI.UI.helpers
{
    public class Report
    {
        /// <summary>
        /// The event is static, so subscribers stay attached across all callers until they remove
        /// themselves.
        /// </summary>
        public static event EventHandler<OpenSettingsEventArgs> OpenSettings;

        /// <summary>
        /// Opens no editor itself. It raises OpenSettings with a null sender and the argument 3,
        /// and returns OK whether or not any handler was attached.
        /// </summary>
        public static DialogResult Editor(ActApplication hostApplication, ActFramework hostFramework, PreferencesAI preferences)
        {
            OpenSettings?.Invoke(null, new OpenSettingsEventArgs(3));

            return DialogResult.OK;
        }


        /// <summary>
        /// Returns true only when the report file is removed and its companion ".ai" file is either
        /// absent or also removed. Every false result except the outer catch first shows a message
        /// box.
        /// </summary>
        public static bool Delete(string fileToDelete)
        {
            try
            {
                if (string.IsNullOrWhiteSpace(fileToDelete))
                {
                    MessageBox.Show(
                        "Invalid file path.",
                        "Impact AI Studio",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Error);

                    return false;
                }

                if (!System.IO.File.Exists(fileToDelete))
                {
                    MessageBox.Show(
                        "File not found:\n" + fileToDelete,
                        "Impact AI Studio",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning);

                    return false;
                }

                string reportName =
                    System.IO.Path.GetFileNameWithoutExtension(fileToDelete);

                // The companion name is the full report path plus ".ai". For example,
                // C:\r\Sales.repx becomes C:\r\Sales.repx.ai.
                string aiStudioFile =
                    fileToDelete + ".ai";

                // Whether the companion file exists is checked before the confirmation prompt, and
                // only that earlier answer decides whether a delete is attempted.
                bool deleteAiStudio =
                    System.IO.File.Exists(aiStudioFile);

                // Button2 (Cancel) is the default button, so pressing Enter does not delete
                // anything.
                DialogResult dr =
                    MessageBox.Show(
                        "Are you sure you want to delete this AI report?\n\n" +
                        reportName,
                        "Impact AI Studio",
                        MessageBoxButtons.OKCancel,
                        MessageBoxIcon.Question,
                        MessageBoxDefaultButton.Button2);

                if (dr != DialogResult.OK)
                    return false;

                bool reportDeleted = false;
                // This starts as true so that a report without a companion file still counts as
                // fully deleted.
                bool aiStudioDeleted = true;

                try
                {
                    System.IO.File.Delete(fileToDelete);
                    reportDeleted = true;
                }
                catch (Exception ex)
                {
                    MessageBox.Show(
                        "Failed to delete report file.\n\n" + ex.Message,
                        "Impact AI Studio",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Error);

                    // Returning here leaves the companion file untouched whenever the report file
                    // itself cannot be removed.
                    return false;
                }

                if (deleteAiStudio)
                {
                    try
                    {
                        System.IO.File.Delete(aiStudioFile);
                    }
                    catch (Exception ex)
                    {
                        aiStudioDeleted = false;

                        MessageBox.Show(
                            "Report deleted, but failed to delete AI Studio data file.\n\n" +
                            ex.Message,
                            "Impact AI Studio",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning);
                    }
                }

                // If the report is deleted but the companion delete fails, the result is false
                // even though the report file is already gone.
                return reportDeleted && aiStudioDeleted;
            }
            catch (Exception)
            {
                // Any other exception is swallowed, and false is returned without a message.
                return false;
            }
        }

        /// <summary>
        /// The loading order matters: first the XML layout, then the companion AI data read from
        /// the same path, then the host context, then a dataset refresh. Only after that is the
        /// designer overload called, so the designer opens on a fully bound report.
        /// </summary>
        public static Gallanex.AI.Reports.XtraReportAi Modify(ActApplication hostApplication,
ActFramework hostFramework,
PreferencesAI preferences, string reportRepxFileName)
        {
            // The wait cursor is restored in the finally block on both the success and the error
            // path.
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                var report = new XtraReportAi();

                using (var fs = new System.IO.FileStream(reportRepxFileName, System.IO.FileMode.Open))
                {
                    DevExpress.Utils.DeserializationSettings.InvokeTrusted(() =>
                    {
                        report.LoadLayoutFromXml(fs, false);
                    });
                }

                report.LoadAiFromFile(
                    reportRepxFileName,
                    hostFramework.CurrentACTOLEDB2,
                    hostFramework.CurrentDatabase);

                ReportHelpers.AttachCurrentContext(report, hostApplication);

                report.RefreshDataSet();

                // The designer overload's return value is ignored. That overload shows its own
                // errors, so this method still returns the loaded report even if the designer
                // failed.
                Modify(hostApplication,
                       hostFramework,
                       preferences,
                       report);

                return report;
            }
            catch (Exception ex)
            {
                Errors.ShowError(ex);
                return null;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Edits the given report in place in a maximized ribbon designer and blocks until that
        /// modal dialog closes. It returns the same instance, or null after showing an exception.
        /// </summary>
        public static Gallanex.AI.Reports.XtraReportAi Modify(ActApplication hostApplication,
       ActFramework hostFramework,
       PreferencesAI preferences, Gallanex.AI.Reports.XtraReportAi report)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                ReportDesignTool tool = new ReportDesignTool(report);

                var design = tool.DesignRibbonForm as XRDesignRibbonForm;

                design.SaveState = false;
                design.WindowState = FormWindowState.Maximized;

                var controller = design.DesignMdiController;

                // The save handler is registered before the dialog is shown, so Save and Save As
                // from the very first edit go through SaveCommandHandler.
                controller.AddCommandHandler(new SaveCommandHandler(report, controller));

                AddReportFieldsRibbonButton(design,
                    hostApplication,
                    hostFramework,
                    preferences,
                    report,
                    controller);

                // The field list, property grid and report explorer are made visible here. Each
                // panel's Visibility is then also set explicitly through its typed dock panel.
                design.SetWindowVisibility(
                     DesignDockPanelType.FieldList | DesignDockPanelType.PropertyGrid | DesignDockPanelType.ReportExplorer,
     true);

                var propertyPanel =
                (PropertyGridDockPanel)design.DesignDockManager[DesignDockPanelType.PropertyGrid];

                var fieldPanel =
                    (FieldListDockPanel)design.DesignDockManager[DesignDockPanelType.FieldList];

                var reportExplorerPanel =
                    (ReportExplorerDockPanel)design.DesignDockManager[DesignDockPanelType.ReportExplorer];

                propertyPanel.Visibility =
                    DevExpress.XtraBars.Docking.DockVisibility.Visible;

                fieldPanel.Visibility =
                    DevExpress.XtraBars.Docking.DockVisibility.Visible;

                reportExplorerPanel.Visibility =
                       DevExpress.XtraBars.Docking.DockVisibility.Visible;

                // This call is modal, so the method returns only after the user closes the
                // designer.
                tool.ShowRibbonDesignerDialog();

                return report;
            }
            catch (Exception ex)
            {
                Errors.ShowError(ex);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

            return null;
        }



        /// <summary>
        /// Takes over both Save and Save As in the designer. Both commands write to the report's
        /// existing ReportPath, so Save As never asks for a new location.
        /// </summary>
        public class SaveCommandHandler : ICommandHandler
        {
            XtraReport _report;
            XRDesignMdiController _controller;

            private readonly XRDesignRibbonForm _designerForm;
            public SaveCommandHandler(XtraReport report, XRDesignMdiController controller)
            {
                _report = report;
                _controller = controller;
            }


            public bool CanHandleCommand(ReportCommand command, ref bool useNextHandler)
            {
                if (command == ReportCommand.SaveFile || command == ReportCommand.SaveFileAs)
                {
                    useNextHandler = false; // Disable the next handler for this command
                    return true;
                }
                return false;
            }

            public void HandleCommand(
                     ReportCommand command,
                     object[] args)
            {
                // ReportPath is read only from an XtraReportAi, so any other XtraReport yields a
                // null path here.
                string path =
                    (_report as XtraReportAi)?.ReportPath;

                var panel =
                    _controller.ActiveDesignPanel;

                // With no path, nothing is written; the active panel is just marked as saved.
                if (string.IsNullOrEmpty(path))
                {
                    if (panel != null)
                    {
                        panel.ReportState =
                            ReportState.Saved;
                    }

                    return;
                }

                // Avoid serializing the ADO.NET DataSet
                object dataSource = _report.DataSource;
                // The data source and data member are captured before being cleared so the finally
                // block can put them back.
                string dataMember = _report.DataMember;
                _report.DataSource = null;
                // These bindings are put back after saving, so the open report stays bound.
                _report.DataMember = null;

                // The finally block restores the bindings even if writing the layout throws. That
                // exception then propagates out of HandleCommand, and the panel is not marked
                // saved.
                try
                {
                    _report.SaveLayoutToXml(path);
                }
                finally
                {
                    _report.DataSource = dataSource;
                    _report.DataMember = dataMember;
                }

                // The panel is marked saved only after the layout was written successfully.
                if (panel != null)
                    panel.ReportState =
                        ReportState.Saved;
            }

        }


        /// <summary>
        /// Adds an "Add Report Fields" large button to the designer's Home page, inside a Data
        /// group. Pages and groups are found by caption, ignoring case, and the Data group is
        /// created if it is missing. The method returns silently if the form, the ribbon or the
        /// Home page is missing, or if the button already exists.
        /// </summary>
        static void AddReportFieldsRibbonButton(
    XRDesignRibbonForm formR,
    ActApplication hostApplication,
    ActFramework hostFramework,
    PreferencesAI preferences,
    XtraReportAi report,
    XRDesignMdiController controller)
        {
            if (formR == null)
                return;

            var ribbonControl = formR.RibbonControl;

            if (ribbonControl == null)
                return;

            RibbonPage homePage =
                ribbonControl.Pages
                    .Cast<RibbonPage>()
                    .FirstOrDefault(page =>
                        string.Equals(
                            page.Text,
                            "Home",
                            StringComparison.OrdinalIgnoreCase));

            if (homePage == null)
                return;

            RibbonPageGroup generalGroup =
                homePage.Groups
                    .Cast<RibbonPageGroup>()
                    .FirstOrDefault(group =>
                        string.Equals(
                            group.Text,
                            "Data",
                            StringComparison.OrdinalIgnoreCase));

            if (generalGroup == null)
            {
                generalGroup = new RibbonPageGroup();
                generalGroup.Text = "Data";

                homePage.Groups.Add(generalGroup);
            }

            // Prevent duplicates
            BarButtonItem existingButton =
                ribbonControl.Items
                    .OfType<BarButtonItem>()
                    .FirstOrDefault(item =>
                        string.Equals(
                            item.Name,
                            "btnAddReportFields",
                            StringComparison.OrdinalIgnoreCase));

            // The duplicate check is by item name, so adding the button a second time to the same
            // ribbon does nothing.
            if (existingButton != null)
                return;

            BarButtonItem addFieldsButton =
                new BarButtonItem();

            addFieldsButton.ImageOptions.LargeImage =
                ResourceLoader.GetBitmap(
                    "icon-settings-32");

            addFieldsButton.Name =
                "btnAddReportFields";

            addFieldsButton.Caption =
                "Add Report Fields";

            addFieldsButton.Hint =
                "Add additional ACT fields to this report.";

            addFieldsButton.RibbonStyle =
                DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large;

            // The click handler captures the form, the host objects, the report and the
            // controller. Each click therefore works on the report that was open when the button
            // was added.
            addFieldsButton.ItemClick +=
                (sender, e) =>
                {
                    try
                    {
                        AddReportFields(
                            formR,
                            hostApplication,
                            hostFramework,
                            preferences,
                            report,
                            controller);
                    }
                    catch (Exception ex)
                    {
                        Errors.ShowError(ex);
                    }
                };


            // The item must be registered in the ribbon's Items collection and also linked into
            // the group to appear.
            ribbonControl.Items.Add(
                addFieldsButton);

            generalGroup.ItemLinks.Add(
                addFieldsButton);
        }






        /// <summary>
        /// Runs the add-fields flow for one report. Show checks that the report has been saved and
        /// that its companion file exists, then opens frmAddReportFields on that file. After an OK
        /// result, it reloads the report data and rebuilds the designer's field list.
        /// </summary>
        public class ReportFieldEditor
        {
            private readonly ActApplication _hostApplication;
            private readonly ActFramework _hostFramework;
            private readonly PreferencesAI _preferences;
            private readonly XtraReportAi _report;
            private readonly XRDesignMdiController _controller;
            private readonly XRDesignRibbonForm _designerForm;

            public ReportFieldEditor(
                XRDesignRibbonForm designerForm,
                ActApplication hostApplication,
                ActFramework hostFramework,
                PreferencesAI preferences,
                XtraReportAi report,
                XRDesignMdiController controller)
            {
                _designerForm = designerForm;
                _hostApplication = hostApplication;
                _hostFramework = hostFramework;
                _preferences = preferences;
                _report = report;
                _controller = controller;
            }

            /// <summary>
            /// Every precondition failure ends with an informational or warning box and no changes;
            /// a null report returns silently.
            /// </summary>
            public void Show()
            {
                if (_report == null)
                    return;

                string aiFileName =
                    GetAiFileName();

                // A report that was never saved has no ReportPath, so there is no companion file
                // to edit yet.
                if (string.IsNullOrWhiteSpace(aiFileName))
                {
                    MessageBox.Show(
                        "The report must be saved before fields can be added.",
                        "Add Report Fields",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information);

                    return;
                }

                if (!System.IO.File.Exists(aiFileName))
                {
                    MessageBox.Show(
                        "The AI report definition could not be found:\r\n\r\n" +
                        aiFileName,
                        "Add Report Fields",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning);

                    return;
                }

                ShowFieldSelector(aiFileName);
            }

            /// <summary>
            /// Uses the same companion naming as Delete: the report path plus ".ai". It returns
            /// null when the path is blank.
            /// </summary>
            private string GetAiFileName()
            {
                string reportPath =
                    _report.ReportPath;

                if (string.IsNullOrWhiteSpace(reportPath))
                    return null;

                return reportPath + ".ai";
            }

            private void ShowFieldSelector(string aiFileName)
            {
                // The dialog is disposed before the refresh runs. Any result other than OK returns
                // without reloading anything.
                using (var frm =
                    new frmAddReportFields(
                        aiFileName,
                        _hostFramework.CurrentACTOLEDB2))
                {
                    DialogResult dr =
                        frm.ShowDialog();

                    if (dr != DialogResult.OK)
                        return;
                }

                RefreshReportAfterFieldChange();

                MessageBox.Show(
                    "The selected fields were added to the report.\r\n\r\n" +
                    "They are now available in the Field List.",
                    "Add Report Fields",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information);
            }


            /// <summary>
            /// Repeats the loading steps Modify uses for a path, minus the layout load. It re-reads
            /// the companion file, reattaches the host context, refreshes the dataset and then
            /// rebuilds the designer. A missing report or a blank path makes it return without
            /// doing anything.
            /// </summary>
            public void RefreshReportAfterFieldChange()
            {
                if (_report == null)
                    return;

                string reportPath =
                    _report.ReportPath;

                if (string.IsNullOrWhiteSpace(reportPath))
                    return;

                // Load DataSet + AI metadata
                _report.LoadAiFromFile(
                    reportPath,
                    _hostFramework.CurrentACTOLEDB2,
                    _hostFramework.CurrentDatabase);

                ReportHelpers.AttachCurrentContext(
                    _report,
                    _hostApplication);

                // Refresh binding
                _report.RefreshDataSet();

                RefreshDesigner();
            }

            /// <summary>
            /// Rebuilds the field list from the designer host once the report data has been
            /// reloaded. It returns early if the controller, the form, the active panel, the
            /// field-list panel or the designer host is unavailable.
            /// </summary>
            private void RefreshDesigner()
            {
                if (_controller == null ||
                    _designerForm == null)
                    return;

                try
                {
                    var panel =
                        _controller.ActiveDesignPanel;

                    if (panel == null)
                        return;

                    var fieldPanel =
                        _designerForm
                            .DesignDockManager[
                                DesignDockPanelType.FieldList]
                        as FieldListDockPanel;

                    if (fieldPanel == null)
                        return;

                    var host =
                        panel.GetService(
                            typeof(IDesignerHost))
                        as IDesignerHost;

                    if (host == null)
                        return;

                    // Keep the report-bound DataSet.
                    // Remove every other loose DataSet.
                    object reportDataSource =
                        _report.DataSource;

                    // Components are collected first and destroyed in a second loop, because
                    // destroying them while enumerating host.Container.Components would change the
                    // collection mid-iteration.
                    var loose =
                        new List<IComponent>();

                    foreach (IComponent component
                        in host.Container.Components)
                    {
                        if (!(component is DataSet))
                            continue;

                        // This is a reference comparison, so only the exact object currently bound
                        // as the report's DataSource is kept.
                        if (component == reportDataSource)
                            continue;

                        loose.Add(component);
                    }

                    foreach (IComponent component
                        in loose)
                    {
                        host.DestroyComponent(component);
                    }

                    // UpdateDataSource runs after the cleanup, so the rebuilt field list reflects
                    // only the DataSets still left in the container.
                    fieldPanel.UpdateDataSource(host);

                    fieldPanel.Refresh();
                    panel.Refresh();
                }
                catch (Exception ex)
                {
                    // Errors here are shown but not rethrown, so a failed refresh leaves the
                    // designer open in whatever state it reached.
                    Errors.ShowError(ex);
                }
            }
        }


        /// <summary>
        /// Creates a new ReportFieldEditor for each call, so no state carries over between button
        /// clicks.
        /// </summary>
        public static void AddReportFields(
         XRDesignRibbonForm designerForm,
         ActApplication hostApplication,
         ActFramework hostFramework,
         PreferencesAI preferences,
         XtraReportAi report,
         XRDesignMdiController controller)
        {
            try
            {
                var editor =
                    new ReportFieldEditor(
                        designerForm,
                        hostApplication,
                        hostFramework,
                        preferences,
                        report,
                        controller);

                editor.Show();
            }
            catch (Exception ex)
            {
                Errors.ShowError(ex);
            }
        }

        /// <summary>
        /// Shows the report file in a modal preview form. The cursor reset sits after the catch,
        /// which swallows every Exception, so it runs once the preview closes or fails.
        /// </summary>
        public static void Run(ActApplication hostApplication,
      ActFramework hostFramework,
      PreferencesAI preferences, string reportRepxFileName)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                using (Form frm =
                    new Gallanex.AI.UI.forms.frmReportPreview(
                        hostApplication,
                        hostFramework,
                        preferences,
                        reportRepxFileName))
                {
                    frm.ShowDialog();
                }
            }
            catch (Exception ex)
            {
                Errors.ShowError(ex);
            }

            Cursor.Current = Cursors.Default;
        }

        /// <summary>
        /// Same as the file overload, but the preview form receives an already loaded report
        /// instance.
        /// </summary>
        public static void Run(ActApplication hostApplication,
      ActFramework hostFramework,
      PreferencesAI preferences, Gallanex.AI.Reports.XtraReportAi report)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                using (Form frm =
                    new Gallanex.AI.UI.forms.frmReportPreview(
                        hostApplication,
                        hostFramework,
                        preferences,
                        report))
                {
                    frm.ShowDialog();
                }
            }
            catch (Exception ex)
            {
                Errors.ShowError(ex);
            }

            Cursor.Current = Cursors.Default;
        }


        /// <summary>
        /// Builds a new report from an AI result. Only the style and the flexible-mode flag come
        /// from preferences; table type, landscape orientation and the column settings are fixed.
        /// The argument checks throw inside the try, so a null argument is shown through
        /// Errors.ShowError and returned as null rather than reaching the caller.
        /// </summary>
        public static Gallanex.AI.Reports.XtraReportAi Create(ActApplication hostApplication, ActFramework hostFramework, PreferencesAI preferences,
                 AiReportResult aiReportResult)
        {
            try
            {
                if (hostApplication == null)
                    throw new ArgumentNullException("hostApplication");

                if (hostFramework == null)
                    throw new ArgumentNullException("hostFramework");

                if (preferences == null)
                    throw new ArgumentNullException("preferences");

                if (aiReportResult == null)
                    throw new ArgumentNullException("aiReportResult");

                //----------------------------
                // Report options
                //----------------------------

                ReportType reportType =
                    ReportType.Table;

                bool landscape =
                    true;

                ReportStyle reportStyle =
                    ReportStyle.OneParagraphPerRecord;

                string reportStyleS =
                    preferences.GetValue(
                        "REPORT.STYLE");

                // The parse ignores case, so "oneparagraphperrecord" is accepted. A missing or
                // unrecognised value falls back to OneParagraphPerRecord.
                if (!Enum.TryParse(
                        reportStyleS,
                        true,
                        out reportStyle))
                {
                    reportStyle =
                        ReportStyle.OneParagraphPerRecord;
                }

                // Flexible mode needs the exact text "FLEXIBLE MODE", ignoring case: "flexible
                // mode" gives true, while "Flexible" or a missing value gives false.
                bool flexibleMode =
                    string.Equals(
                        preferences.GetValue(
                            "REPORT.STYLE.FLEXIBLESTYLE"),
                        "FLEXIBLE MODE",
                        StringComparison.OrdinalIgnoreCase);

                bool autoSizeForContent =
                    false;

                DevExpress.XtraReports.UI.MultiColumnMode mode =
                    DevExpress.XtraReports.UI.MultiColumnMode.None;

                DevExpress.XtraPrinting.ColumnLayout scroll =
                    DevExpress.XtraPrinting.ColumnLayout.AcrossThenDown;

                int number =
                    1;

                int gap =
                    1;

                int oneParagraphPerRecordMode =
                    0;

                bool repeatHeaderOnNewPage =
                    false;

                DataTable dtImportAlias =
                    null;

                //----------------------------
                // Create report
                //----------------------------

                Gallanex.AI.Reports.XtraReportAi report =
                    Gallanex.AI.Reports.ReportHelpers.CreateAiReport(
                        hostApplication,
                        aiReportResult,
                        hostFramework.CurrentACTOLEDB2,
                        reportType,
                        landscape,
                        reportStyle,
                        hostFramework.CurrentDatabase,
                        "Report",
                        autoSizeForContent,
                        mode,
                        scroll,
                        number,
                        oneParagraphPerRecordMode,
                        gap,
                        repeatHeaderOnNewPage,
                        flexibleMode,
                        dtImportAlias
                    );

                // A null result from CreateAiReport is returned as null without showing any
                // message.
                if (report == null)
                    return null;

                //----------------------------
                // Assign report metadata
                //----------------------------

                report.DBName =
                    hostFramework.CurrentDatabase;

                // The metadata recorded on the report is the current database name, the connection
                // string and the current user's full name as author. ApplyAiResult runs only after
                // these are set.
                report.DBConnectionString =
                    hostFramework.CurrentACTOLEDB2;

                report.Author =
                    hostFramework.Contacts
                        .GetMyRecord()
                        .FullName;

                //----------------------------
                // Apply AI result
                //----------------------------

                report.ApplyAiResult(
                    aiReportResult);

                return report;
            }
            catch (Exception ex)
            {
                Errors.ShowError(ex);
                return null;
            }
        }






    }



}
