/*
 * Routes the commands clicked on the shell's menu bar, toolbars and toolbox strip into one switch
 * keyed on each command's Key string. It also handles the close-time checks and the math-function
 * panel buttons. The other CommandClick handlers forward to uiCommandBar1_CommandClick, so a new
 * command needs a case there and a matching key in the command bars. Document commands work on the
 * host control returned by CurrentDocumentsHostControl, casting its HostSurface.Loader to
 * BasicHostLoader or CodeDomHostLoader; layout and editing commands pass a name to PerformAction.
 * Form_Closing stores window placement in DesignerPreferences, then uses IsSaved to let each open
 * tab's loader confirm disposal, and cancels the close if one declines.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Windows.Forms;
using System.Data;
using System.IO;
using System.Diagnostics;
using System.Xml;
using Janus.Windows.UI.CommandBars;
using Gallanex.Common.Classes;
using Gallanex.Common.Utilities;
using Gallanex.Common.Toolkit;
using Gallanex.UI.Designer.Host;
using Gallanex.UI.Designer.Loader;
using Act.Framework;
using Act.Framework.CustomEntities;
using CustomSubEntity = Gallanex.Common.Classes.CustomSubEntity;
using Janus.Windows.GridEX;
using Host;

namespace Gallanex.UI.Designer
{
    public partial class DesignerShell : Form
    {
        #region Event Handlers
        /// <summary>
        /// Central command dispatcher for every command bar. The first block clears the Checked
        /// state of all seven toolbox category commands, and the matching case then checks only the
        /// chosen one, which gives the categories radio-button behaviour. Keys that match no case,
        /// and the page setup, print and field cases, return without doing anything.
        /// </summary>
        private void uiCommandBar1_CommandClick(object sender, CommandEventArgs e)
        {
            // Only the seven category keys take part in the exclusive check; clicks on any other
            // command leave the category checks as they were.
            if (e.Command.Key == "mnuToolExisitingField" || e.Command.Key == "mnuToolNewField" || e.Command.Key == "mnuToolLists" ||
                e.Command.Key == "mnuToolContainers" || e.Command.Key == "mnuToolControls" || e.Command.Key == "mnuToolButtons" ||
                e.Command.Key == "mnuToolCascade")
            {
                uiToolbox.Commands["mnuToolExisitingField"].Checked = Janus.Windows.UI.InheritableBoolean.False;
                uiToolbox.Commands["mnuToolNewField"].Checked = Janus.Windows.UI.InheritableBoolean.False;
                uiToolbox.Commands["mnuToolLists"].Checked = Janus.Windows.UI.InheritableBoolean.False;
                uiToolbox.Commands["mnuToolContainers"].Checked = Janus.Windows.UI.InheritableBoolean.False;
                uiToolbox.Commands["mnuToolControls"].Checked = Janus.Windows.UI.InheritableBoolean.False;
                uiToolbox.Commands["mnuToolButtons"].Checked = Janus.Windows.UI.InheritableBoolean.False;
                uiToolbox.Commands["mnuToolCascade"].Checked = Janus.Windows.UI.InheritableBoolean.False;
            }

            // Each toolbox case brings its own toolbox control to the front of the shared panel
            // area and focuses it. It then retitles uiPanelToolbox with that category's image key
            // and caption. Note that mnuToolButtons shows myToolboxSpecializedControls, while
            // mnuToolControls shows myToolboxGenericControls.
            switch (e.Command.Key)
            {
                case "mnuToolExisitingField":
                    myToolboxExistingField.BringToFront();
                    myToolboxExistingField.Focus();
                    uiPanelToolbox.ImageKey = "tb_textbox.png";
                    uiPanelToolbox.Text = "Existing fields - toolbox";
                    uiToolbox.Commands["mnuToolExisitingField"].Checked = Janus.Windows.UI.InheritableBoolean.True;
                    break;
                case "mnuToolNewField":
                    myToolboxNewFields.BringToFront();
                    myToolboxNewFields.Focus();
                    uiPanelToolbox.ImageKey = "tb_textboxNew.png";
                    uiPanelToolbox.Text = "Create Field - toolbox";
                    uiToolbox.Commands["mnuToolNewField"].Checked = Janus.Windows.UI.InheritableBoolean.True;
                    break;
                case "mnuToolContainers":
                    myToolboxContainerControls.BringToFront();
                    myToolboxContainerControls.Focus();
                    uiPanelToolbox.ImageKey = "tb_panel.png";
                    uiPanelToolbox.Text = "Panels and Containers - toolbox";
                    uiToolbox.Commands["mnuToolContainers"].Checked = Janus.Windows.UI.InheritableBoolean.True;
                    break;
                case "mnuToolCascade":
                    myToolboxCascadeControls.BringToFront();
                    myToolboxCascadeControls.Focus();
                    uiPanelToolbox.ImageKey = "tb_Cascade.png";
                    uiPanelToolbox.Text = "Cascading Dropdowns - toolbox";
                    uiToolbox.Commands["mnuToolCascade"].Checked = Janus.Windows.UI.InheritableBoolean.True;
                    break;
                case "mnuToolLists":
                    myToolboxChildLists.BringToFront();
                    myToolboxChildLists.Focus();
                    uiPanelToolbox.ImageKey = "tb_Lists.png";
                    uiPanelToolbox.Text = "Parent-Child Lists - toolbox";
                    uiToolbox.Commands["mnuToolLists"].Checked = Janus.Windows.UI.InheritableBoolean.True;
                    break;
                case "mnuToolControls":
                    myToolboxGenericControls.BringToFront();
                    myToolboxGenericControls.Focus();
                    uiPanelToolbox.ImageKey = "tb_SpecialControls.png";
                    uiPanelToolbox.Text = "Specialized Controls - toolbox";
                    uiToolbox.Commands["mnuToolControls"].Checked = Janus.Windows.UI.InheritableBoolean.True;
                    break;
                case "mnuToolButtons":
                    myToolboxSpecializedControls.BringToFront();
                    myToolboxSpecializedControls.Focus();
                    uiPanelToolbox.ImageKey = "button.png";
                    uiPanelToolbox.Text = "Buttons and Picklists - toolbox";
                    uiToolbox.Commands["mnuToolButtons"].Checked = Janus.Windows.UI.InheritableBoolean.True;
                    break;
                // The four new-document cases share one sequence. Each increments a counter for
                // its kind and asks the host surface manager for a host of a given root type,
                // using the loader type chosen in the menu and the current framework, entity name
                // and descriptor. It then adds a tab titled with the kind plus the counter, so the
                // third new form gives Form3.
                case "mnuFileNewForm":
                    try
                    {
                        // The counter goes up before GetNewHost runs, so a creation that throws
                        // still uses a number, and the next successful form's title skips it.
                        _formCount++;
                        HostControl newForm =
                            _hostSurfaceManager.GetNewHost(
                                typeof(Form), CurrentMenuSelectionLoaderType,
                                null, null, HostFramework, Entityname, EntityDescriptor);
                        AddTabForNewHost("Form" + _formCount.ToString(), newForm);
                    }
                    catch (Exception exc)
                    {
                        // Errors in creating or adding the host are logged, not shown to the user,
                        // and no tab is added.
                        LogError(exc, "Error creating form: " + exc.Message);
                    }
                    break;
                case "mnuFileNewUserControl":
                    try
                    {
                        // Same sequence as a new form with a UserControl root and its own counter,
                        // giving titles UserControl1, UserControl2 and so on.
                        _userControlCount++;
                        HostControl newForm =
                            _hostSurfaceManager.GetNewHost(
                            typeof(UserControl), CurrentMenuSelectionLoaderType,
                            null, null, HostFramework, Entityname, EntityDescriptor);
                        AddTabForNewHost("UserControl" + _userControlCount.ToString(), newForm);
                    }
                    catch (Exception exception)
                    {
                        LogError(exception, "Error creating User Control: " + exception.Message);
                    }
                    break;
                case "mnuFileNewComponent":
                    try
                    {
                        // Uses a plain Component as the root type; the component counter is
                        // independent of the form and user-control counters.
                        _componentCount++;
                        HostControl newForm =
                            _hostSurfaceManager.GetNewHost(
                            typeof(System.ComponentModel.Component), CurrentMenuSelectionLoaderType,
                            null, null, HostFramework, Entityname, EntityDescriptor);
                        AddTabForNewHost("Component" + _componentCount.ToString(), newForm);
                    }
                    catch (Exception exception)
                    {
                        LogError(exception, "Error creating User Component: " + exception.Message);
                    }
                    break;
                case "mnuFileNewGrapher":
                    try
                    {
                        // MyTopLevelComponent is the root type here, and the tabs are titled
                        // CustomDesigner followed by the grapher counter.
                        _grapherCount++;
                        HostControl newForm =
                            _hostSurfaceManager.GetNewHost(
                                typeof(MyTopLevelComponent), CurrentMenuSelectionLoaderType,
                                null, null, HostFramework, Entityname, EntityDescriptor);
                        AddTabForNewHost("CustomDesigner" + _grapherCount.ToString(), newForm);
                    }
                    catch (Exception exception)
                    {
                        LogError(exception, "Error creating User Graph: " + exception.Message);
                    }
                    break;
                // Open and the three file-type keys share one file dialog. The loader tag stored
                // on the new tab is chosen from the chosen file's extension further down, not from
                // which of these keys was clicked.
                case "mnuFileOpen":
                case "mnuFileTypeBasicDesgnLoader":
                case "mnuFileTypeNoLoader":
                case "mnuFileTypeCodeDomDesignLoader":
                    try
                    {
                        // fileName stays null when the dialog is cancelled, and the return below
                        // then leaves the handler without counting or creating anything.
                        String fileName = null;
                        OpenFileDialog fileOpen = new OpenFileDialog();
                        fileOpen.DefaultExt = "dly";
                        // The filter lists dly files first and all files second; with DefaultExt
                        // set, a name typed without an extension gets .dly added.
                        fileOpen.Filter = "Gallanex|*.dly|All Files| *.*";
                        fileOpen.Title = "Gallanex";

                        if (fileOpen.ShowDialog() == DialogResult.OK)
                            fileName = fileOpen.FileName;
                        // The dialog is disposed before any host is built, whether or not a file
                        // was chosen.
                        fileOpen.Dispose();

                        if (fileName == null)
                            return;
                        // Opening a file also advances _formCount, so a later New Form title skips
                        // that number.
                        _formCount++;

                        HostControl newForm =
                            _hostSurfaceManager.GetNewHost(
                            fileName, null, null, null);

                        // All nine toolbox controls receive the opened document's DesignerHost,
                        // including the parent-list and code-snippet toolboxes, which have no
                        // category command in the check block above.
                        myToolboxExistingField.DesignerHost = newForm.DesignerHost;
                        myToolboxNewFields.DesignerHost = newForm.DesignerHost;
                        myToolboxChildLists.DesignerHost = newForm.DesignerHost;
                        myToolboxParentLists.DesignerHost = newForm.DesignerHost;
                        myToolboxGenericControls.DesignerHost = newForm.DesignerHost;
                        myToolboxSpecializedControls.DesignerHost = newForm.DesignerHost;
                        myToolboxCodeSnippets.DesignerHost = newForm.DesignerHost;
                        myToolboxContainerControls.DesignerHost = newForm.DesignerHost;
                        myToolboxCascadeControls.DesignerHost = newForm.DesignerHost;
                        // The tab title is the file name without folder or extension, so
                        // "C:\Forms\Contact.dly" gives "Contact".
                        TabPage newTab = new TabPage(Path.GetFileNameWithoutExtension(fileName));

                        // The extension picks the loader type stored in the tab's Tag: xml and dly
                        // map to the basic loader, cs and vb map to the CodeDom loader, and any
                        // other ending leaves Tag null. EndsWith here is case-sensitive and checks
                        // only the trailing letters, so a name ending in XML matches none of the
                        // branches.
                        if (fileName.EndsWith("xml"))
                            newTab.Tag = LoaderType.BasicDesignerLoader;
                        else if (fileName.EndsWith("dly"))
                            newTab.Tag = LoaderType.BasicDesignerLoader;
                        else if (fileName.EndsWith("cs") || fileName.EndsWith("vb"))
                            newTab.Tag = LoaderType.CodeDomDesignerLoader;

                        // The host fills the new tab, and the tab is then added last and selected,
                        // so the opened document becomes the visible one.
                        newForm.Parent = newTab;
                        newForm.Dock = DockStyle.Fill;
                        tabControl2.TabPages.Add(newTab);
                        tabControl2.SelectedIndex = tabControl2.TabPages.Count - 1;
                        // Output messages are prepended, so the newest line is always at the top
                        // of the output window.
                        this.OutputWindow.RichTextBox.Text = "Opened: " + newTab.Text.ToString() + "\n" + this.OutputWindow.RichTextBox.Text;
                    }
                    catch (Exception exception)
                    {
                        // A new exception built from the combined text is logged in place of the
                        // original one.
                        string errMsg = "Error opening file: " + exception.Message;
                        LogError(new Exception(errMsg), errMsg);
                    }
                    break;

                // Both close keys run the same FileClose.
                case "mnuFileClose":
                case "mnuClose":


                    FileClose();


                    break;

                case "mnuFileSave":
                case "mnuSave":

                    // Both save keys run FileSave and then show the confirmation box.
                    FileSave();
                    MessageBox.Show("File was saved.", "Gallanex Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    break;

                case "mnuSaveAs":
                    // Save As handles only basic-loader documents. No-loader and CodeDom documents
                    // are refused with a logged message, and nothing is written.
                    if (CurrentActiveDocumentLoaderType == LoaderType.NoLoader)
                    {
                        string errMsg = "Cannot persist document created without loaders";
                        LogError(new Exception(errMsg), errMsg);
                    }
                    else if (CurrentActiveDocumentLoaderType == LoaderType.CodeDomDesignerLoader)
                    {
                        string errMsg = "Cannot persist document created using CodeDomDesignerLoader";
                        LogError(new Exception(errMsg), errMsg);
                    }
                    else
                    {
                        // The math functions data set is written to its path before the document
                        // itself, so it is already persisted if the document save below throws.
                        DesignerPreferences.SaveMathFunctionsDataSet(sDSMathFunctionsNameandPath, this.oDSMathFunctions);
                        HostControl hostControl = this.CurrentDocumentsHostControl;

                        ((BasicHostLoader)hostControl.HostSurface.Loader).Save(true);
                        // After Save(true), the window caption is rebuilt from the loader's
                        // fileName, reduced to the bare file name by JustFileName.
                        this.Text = "Impact Designer - " + Gallanex.Common.Utilities.Computer.JustFileName(((BasicHostLoader)hostControl.HostSurface.Loader).fileName);
                    }
                    break;


                case "mnuFileRun":
                    // Anything other than NoLoader or BasicDesignerLoader is treated as CodeDom.
                    // NoLoader documents are therefore run through the basic loader's Run, which
                    // is called only when their loader is a BasicHostLoader.
                    bool isCodeDomLoader =
                        CurrentActiveDocumentLoaderType == LoaderType.NoLoader ? false :
                        (CurrentActiveDocumentLoaderType == LoaderType.BasicDesignerLoader ? false : true);
                    // On the basic path, the as-cast yields null for any other loader type, and
                    // Run is then skipped with no message.
                    if (isCodeDomLoader == false)
                    {
                        HostControl hostControl = this.CurrentDocumentsHostControl;
                        BasicHostLoader basicLoader = hostControl.HostSurface.Loader as BasicHostLoader;
                        if (basicLoader != null)
                            basicLoader.Run();
                    }
                    else
                    {
                        // The CodeDom branch casts the loader directly instead of testing its type
                        // first, as the basic branch does.
                        HostControl hostControl = this.CurrentDocumentsHostControl;
                        ((CodeDomHostLoader)hostControl.HostSurface.Loader).Run();
                    }
                    break;

                case "mnuFilePageSetup":
                    break;

                case "mnuFilePrint":
                    break;
                case "mnuFileExit":
                    // Close starts the form's normal closing sequence rather than ending the
                    // process directly.
                    Close();
                    break;

                // Editing and layout commands are forwarded to PerformAction by name. Most names
                // are the key without its mnu prefix, but several differ, as noted at their cases.
                case "mnuEditUndo":
                    PerformAction("Undo");
                    break;

                case "mnuEditRedo":
                    PerformAction("Redo");
                    break;

                case "mnuEditCut":
                    PerformAction("Cut");
                    break;

                case "mnuEditCopy":
                    PerformAction("Copy");
                    break;

                case "mnuEditPaste":
                    PerformAction("Paste");
                    break;

                case "mnuEditDelete":
                    PerformAction("Delete");
                    break;

                // Undo All deletes the current document's saved file after a Yes answer, which
                // discards the stored changes, and then removes the selected tab.
                case "mnuEditUndoAll":
                    HostControl hostControl2 = this.CurrentDocumentsHostControl;
                    // A document with no file name has nothing on disk to delete, so the command
                    // ends without asking.
                    String fileToDelete = ((BasicHostLoader)hostControl2.HostSurface.Loader).fileName;
                    if (fileToDelete == null)
                        break;
                    // Only the text after the last backslash is shown in the prompt, so
                    // C:\Forms\Contact.dly gives Contact.dly. With no backslash, LastIndexOf
                    // returns -1 and the whole name is kept.
                    fileToDelete = fileToDelete.Substring(fileToDelete.LastIndexOf(@"\") + 1);
                    // The box offers Yes and No; a No answer matches no case below, so the file
                    // and the tab are both kept.
                    switch (System.Windows.Forms.MessageBox.Show("Undo all Toolkit changes to " + fileToDelete + "?", "Gallanex Toolkit",
                                System.Windows.Forms.MessageBoxButtons.YesNo,
                           System.Windows.Forms.MessageBoxIcon.Warning)) //well, a Warning type icon
                    {
                        case System.Windows.Forms.DialogResult.Yes:

                            // The full path from the loader is deleted, not the shortened name
                            // used in the messages.
                            File.Delete(((BasicHostLoader)hostControl2.HostSurface.Loader).fileName);
                            this.OutputWindow.RichTextBox.Text = "Undo All Toolkit changes: " + fileToDelete + "\n" + this.OutputWindow.RichTextBox.Text;
                            // The tab at SelectedIndex is removed, and if no tabs remain the
                            // designer window is closed.
                            tabControl2.TabPages.RemoveAt(tabControl2.SelectedIndex);
                            if (tabControl2.TabCount < 1)
                            {
                                Close();
                            }
                            // This reminder is shown after a Yes answer, whether or not the window
                            // was closed above.
                            System.Windows.Forms.MessageBox.Show("You need to close the open form in ACT! to complete the undo.", "Gallanex Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information);
                            break;

                        case System.Windows.Forms.DialogResult.Cancel:
                            break;
                    }

                    break;

                case "mnuEditSelectAll":
                    PerformAction("SelectAll");
                    break;

                case "mnuArrangeBottom":
                    PerformAction("ArrangeBottom");
                    break;

                case "mnuArrangeIcons":
                    PerformAction("ArrangeIcons");
                    break;

                case "mnuBringForward":
                    PerformAction("BringForward");
                    break;

                case "mnuBringToFront":
                    PerformAction("BringToFront");
                    break;

                case "mnuCenterHorizontally":
                    PerformAction("CenterHorizontally");
                    break;

                case "mnuCenterVertically":
                    PerformAction("CenterVertically");
                    break;

                case "mnuDocumentOutline":
                    PerformAction("DocumentOutline");
                    break;

                case "mnuF1Help":
                    PerformAction("F1Help");
                    break;

                case "mnuGroup":
                    PerformAction("Group");
                    break;

                case "mnuHorizSpaceConcatenate":
                    PerformAction("HorizSpaceConcatenate");
                    break;

                case "mnuHorizSpaceDecrease":
                    PerformAction("HorizSpaceDecrease");
                    break;

                case "mnuHorizSpaceIncrease":
                    PerformAction("HorizSpaceIncrease");
                    break;

                case "mnuHorizSpaceMakeEqual":
                    PerformAction("HorizSpaceMakeEqual");
                    break;

                case "mnuLineupIcons":
                    PerformAction("LineupIcons");
                    break;

                case "mnuLockControls":
                    PerformAction("LockControls");
                    break;

                case "mnuProperties":
                    PerformAction("Properties");
                    break;

                case "mnuPropertiesWindow":
                    PerformAction("PropertiesWindow");
                    break;

                case "mnuSendBackward":
                    PerformAction("SendBackward");
                    break;

                case "mnuSendToBack":
                    PerformAction("SendToBack");
                    break;

                case "mnuViewGrid":
                    PerformAction("ViewGrid");
                    break;

                case "mnuShowGrid":
                    PerformAction("ShowGrid");
                    break;

                case "mnuShowLargeIcons":
                    PerformAction("ShowLargeIcons");
                    break;

                case "mnuSizeToControl":
                    PerformAction("SizeToControl");
                    break;

                case "mnuSizeToControlHeight":
                    PerformAction("SizeToControlHeight");
                    break;

                case "mnuSizeToControlWidth":
                    PerformAction("SizeToControlWidth");
                    break;

                case "mnuSizeToFit":
                    PerformAction("SizeToFit");
                    break;

                case "mnuSizeToGrid":
                    PerformAction("SizeToGrid");
                    break;

                case "mnuSnapToGrid":
                    PerformAction("SnapToGrid");
                    break;

                // The key mnuViewTabOrder maps to the action name TabOrder, without the View part.
                case "mnuViewTabOrder":
                    PerformAction("TabOrder");
                    break;

                case "mnuViewBorder":
                    PerformAction("ViewBorder");
                    break;

                case "mnuVerbFirst":
                    PerformAction("VerbFirst");
                    break;

                case "mnuVerbLast":
                    PerformAction("VerbLast");
                    break;

                case "mnuVertSpaceConcatenate":
                    PerformAction("VertSpaceConcatenate");
                    break;

                case "mnuVertSpaceDecrease":
                    PerformAction("VertSpaceDecrease");
                    break;

                case "mnuVertSpaceIncrease":
                    PerformAction("VertSpaceIncrease");
                    break;

                case "mnuViewCode":
                    PerformAction("ViewCode");
                    break;

                case "mnuEditAlignLefts":
                    PerformAction("AlignLeft");
                    break;

                // Align centers maps to AlignVerticalCenters, while align middles below maps to
                // AlignHorizontalCenters.
                case "mnuEditAlignCenters":
                    PerformAction("AlignVerticalCenters");
                    break;

                case "mnuEditAlignRights":
                    PerformAction("AlignRight");
                    break;

                case "mnuEditAlignTops":
                    PerformAction("AlignTop");
                    break;

                case "mnuEditAlignMiddles":
                    PerformAction("AlignHorizontalCenters");
                    break;

                case "mnuEditAlignBottoms":
                    PerformAction("AlignBottom");
                    break;

                // Each view command toggles the Closed state of its docking panel, found by the
                // panel's Name, so one click hides an open panel and a second click shows it
                // again.
                case "mnuViewToolbox":
                    uiPanelManager1.FindPanel(uiPanelToolbox.Name).Closed = !uiPanelManager1.FindPanel(uiPanelToolbox.Name).Closed;
                    break;

                case "mnuViewOutput":
                    uiPanelManager1.FindPanel(uiPanelOutput.Name).Closed = !uiPanelManager1.FindPanel(uiPanelOutput.Name).Closed;
                    break;

                case "mnuViewProperties":
                    uiPanelManager1.FindPanel(uiPanelProperties.Name).Closed = !uiPanelManager1.FindPanel(uiPanelProperties.Name).Closed;
                    break;
                case "mnuViewExplorer":
                    uiPanelManager1.FindPanel(uiPanelSolution.Name).Closed = !uiPanelManager1.FindPanel(uiPanelSolution.Name).Closed;
                    break;
                case "mnuViewMathFunctions":
                    uiPanelManager1.FindPanel(uiPanelMathFunctions.Name).Closed = !uiPanelManager1.FindPanel(uiPanelMathFunctions.Name).Closed;
                    break;
                case "mnuViewCodeSnippets":
                    uiPanelManager1.FindPanel(uiPanelCodeSnippets.Name).Closed = !uiPanelManager1.FindPanel(uiPanelCodeSnippets.Name).Closed;
                    break;

                case "mnuViewCodeXML":
                    SwitchToCode(@"Xml");
                    break;
                case "mnuViewCodeVB":
                    SwitchToCode(@"VB");
                    break;
                case "mnuViewCodecSharp":
                    SwitchToCode(@"C#");
                    break;

                // General options counts selected controls whose Tag text marks them as native or
                // not removable. It then opens frmOptions, reloads DesignerPreferences from the
                // user's Personal folder, and clears the selection.
                case "mnuGeneralOptions":
                    HostControl hostControl3 = this.CurrentDocumentsHostControl;
                    object[] selectionArr = hostControl3.HostSurface.GetSelectedControls();
                    int nativeCount = 0;
                    // Only elements that are controls are checked; other selected components are
                    // skipped. The native count is computed but not used by the shown code.
                    foreach (object selected in selectionArr)
                    {
                        Control item = selected as Control;
                        if (item != null && item.Tag != null)
                        {
                            if (item.Tag.ToString().Contains("Originated=NATIVE")) nativeCount++;
                            if (item.Tag.ToString().Contains("isRemovable=FALSE")) nativeCount++;
                        }
                    }
                    // Exactly one selected item gives its own runtime type to frmOptions; an empty
                    // or multiple selection passes TextBox as the type instead.
                    if (selectionArr.Length == 1)
                    {
                        // The using block disposes the modal dialog once ShowDialog returns.
                        using (Form frmProperties = new frmOptions(selectionArr[0].GetType(), DesignerPreferences))
                            frmProperties.ShowDialog();
                    }

                    else
                    {
                        using (Form frmProperties = new frmOptions(typeof(System.Windows.Forms.TextBox), DesignerPreferences))
                            frmProperties.ShowDialog();
                    }
                    //allow to refresh the view
                    DesignerPreferences = new Gallanex.UI.Designer.Components.PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\\\Gallanex Impact V5\\\\Gallanex.UI.Designer\\");
                    PerformAction("SelectNone");
                    break;

                // Creating a table loads the module views for the current database and lets the
                // user pick a template. If the database may be modified, it opens the entity
                // definition dialog and then saves the views back.
                case "mnuViewTableCreate":
                    Preferences_Impact newPref = null;
                    // These preferences are built from a folder under the user's Personal folder,
                    // the workgroup path of the supplemental file manager, and the current
                    // database name.
                    newPref = new Preferences_Impact(
                        Environment.GetFolderPath(Environment.SpecialFolder.Personal) +
                        "\\\\Gallanex Impact V5\\\\Gallanex.UI.Toolkit\\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), HostFramework.CurrentDatabase);
                    newPref.CurrentDatabaseName = HostFramework.CurrentDatabase;
                    ModuleOptions.AvailViewsDataTable _AvailViewsDataTable = newPref.LoadModulesDataSet(HostFramework);
                    Gallanex.Common.Classes.frmEntityTemplates frmEntity = new frmEntityTemplates();

                    if (frmEntity.ShowDialog() == DialogResult.OK)
                    {
                        // A template whose location is DEMO_DATA is refused with a warning, and no
                        // entity dialog opens.
                        if (frmEntity.TemplateLocation == "DEMO_DATA")
                        {
                            MessageBox.Show("Can not add a template with demo data in the designer. Please select a different template."
                                           , "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                        }
                        else
                        {
                            // Modification rights are checked first. Without them the message
                            // differs between a subscriber database and a user who lacks
                            // privileges.
                            if (ACTData.CanUserModifyDatabase(HostFramework) == true)
                            {
                                CustomEntityDescriptor entityDescriptor = null;
                                // A template name leads to a descriptor lookup; any exception
                                // there is swallowed, leaving entityDescriptor null for
                                // frmEntityDefine.
                                if (frmEntity.TemplateName != null)
                                {
                                    try
                                    {
                                        entityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, frmEntity.TemplateName);
                                    }
                                    catch (Exception exc) { }
                                }

                                // isCopy is true only when both the template name and the location
                                // are set. With a name but no location, the descriptor is still
                                // looked up, but isCopy stays false.
                                bool isCopy = false;
                                if (frmEntity.TemplateName != null && frmEntity.TemplateLocation != null)
                                {
                                    isCopy = true;
                                }

                                frmEntityDefine frmDefine = new frmEntityDefine
                                    (null, HostFramework, entityDescriptor, _AvailViewsDataTable, frmEntity.TemplateName, frmEntity.TemplateLocation, isCopy, newPref, true);

                                frmDefine.ShowDialog();
                                // The views table is saved after the definition dialog closes,
                                // without checking the dialog's result.
                                newPref.SaveModulesDataSet(HostFramework, _AvailViewsDataTable);
                            }
                            else
                            {
                                if (HostFramework.ActDatabase.IsSubscriber == true)
                                {
                                    MessageBox.Show("You cannot make changes to a remote database .", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information);
                                }
                                else
                                {
                                    MessageBox.Show("You do not have privileges to make changes to the database .", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                                }

                            }
                        }
                    }
                    // The child-list toolbox items are rebuilt for the current entity on every
                    // path through this case, including cancel, the demo-data refusal and missing
                    // rights.
                    myToolboxChildLists.AddToolboxItemsCustomControls(HostFramework, Entityname);
                    break;

                // Editing a table loads the descriptor for the current Entityname and opens the
                // same definition dialog, with no template and isCopy false.
                case "mnuViewTable":
                    CustomEntityDescriptor _EntityDescriptor = null;
                    _EntityDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Entityname);
                    Preferences_Impact _Preferences = null;
                    _Preferences = new Preferences_Impact(
                                                              Environment.GetFolderPath(Environment.SpecialFolder.Personal) +
                                                               "\\\\Gallanex Impact V5\\\\Gallanex.UI.Toolkit\\",
                                                               HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), HostFramework.CurrentDatabase);
                    _Preferences.CurrentDatabaseName = HostFramework.CurrentDatabase;
                    ModuleOptions.AvailViewsDataTable _AvailViews = _Preferences.LoadModulesDataSet(HostFramework);
                    frmEntityDefine _frmDefine = new frmEntityDefine(null, HostFramework, _EntityDescriptor, _AvailViews,null,null,false, _Preferences, true);
                    _frmDefine.ShowDialog();
                    // After editing, both the child-list items and the whole toolbox are
                    // refreshed, while the create case above refreshes only the child lists.
                    myToolboxChildLists.AddToolboxItemsCustomControls(HostFramework, Entityname);
                    RefreshToolbox();
                    break;

                case "mnuViewField":
                    break;

                case "mnuViewToolbar":

                    // The navigation bar is looked up by its control name from this form downward.
                    // If none is found, nothing is toggled, but the selection is still cleared
                    // below.
                    UserControl _Toolbar = (UserControl)Gallanex.Common.Classes.ACTAPPFunctions.FindControlByName(@"USRPANELNAVBARV2", this);
                    if (_Toolbar != null)
                    {
                        _Toolbar.Visible = !_Toolbar.Visible;
                    }

                    PerformAction("SelectNone");
                    break;

                case "mnuHelpHelp":
                    // Process.Start hands the help address to the shell, which opens it with the
                    // default handler for web addresses.
                    System.Diagnostics.Process.Start("http://www.toolkit-help.example/Help.aspx");
                    break;
                case "mnuHelpAbout":
                    // The about box gets the current preferences object and is shown modally.
                    Form frmAboutForm = new frmAbout(DesignerPreferences);
                    frmAboutForm.ShowDialog();
                    break;
            }
        }
        /// <summary>
        /// Forwards toolbar clicks to the main dispatcher, so toolbar buttons share the menu's
        /// handling for the same keys.
        /// </summary>
        private void uiToolbar_CommandClick(object sender, CommandEventArgs e)
        {
            uiCommandBar1_CommandClick(sender, e);
        }

        #endregion
        /// <summary>
        /// Another command-bar click handler that only forwards to the main dispatcher.
        /// </summary>
        private void uiCommandBar1_CommandClick_1(object sender, CommandEventArgs e)
        {
            uiCommandBar1_CommandClick(sender, e);
        }
        /// <summary>
        /// Forwards to the main dispatcher unchanged, passing the original sender and arguments.
        /// </summary>
        private void uiCommandBar1_CommandClick_2(object sender, CommandEventArgs e)
        {
            uiCommandBar1_CommandClick(sender, e);
        }
        /// <summary>
        /// Second toolbar handler, also forwarding unchanged.
        /// </summary>
        private void uiToolbar_CommandClick_1(object sender, CommandEventArgs e)
        {
            uiCommandBar1_CommandClick(sender, e);
        }

        /// <summary>
        /// Menu-bar clicks go through the same dispatcher, so a key behaves the same from the menu
        /// and from a toolbar.
        /// </summary>
        private void uiMenuBar_CommandClick(object sender, CommandEventArgs e)
        {
            uiCommandBar1_CommandClick(sender, e);
        }

        /// <summary>
        /// Called by the .Net framework to paint this form.
        /// </summary>
        /// <remarks>
        /// Calling base class implementation.
        /// </remarks>
        /// <param name="pe">PaintEventArgs</param>
        protected override void OnPaint(PaintEventArgs pe)
        {

            base.OnPaint(pe);
        }
        /// <summary>
        /// Returns true only when every open tab's loader agrees to dispose. A false answer from
        /// any tab makes the result false, but the loop still visits the remaining tabs, so each
        /// document gets its own prompt.
        /// </summary>
        protected bool IsSaved()
        {
            bool result = true;
            foreach (TabPage tpg in tabControl2.TabPages)
            {

                // Each tab must hold a HostControl with a BasicHostLoader as its first child
                // control, because both casts are direct.
                BasicHostLoader hlDesignerLoader =
                    (BasicHostLoader)((HostControl)tpg.Controls[0]).HostSurface.Loader;
                // The math functions are saved once per tab inside the loop, so with no tabs open
                // they are not saved here at all.
                DesignerPreferences.SaveMathFunctionsDataSet(sDSMathFunctionsNameandPath, oDSMathFunctions);
                if (hlDesignerLoader.PromptDispose())
                {
                    string fileName = hlDesignerLoader.fileName;
                    if (fileName != null)
                    {
                        try
                        {
                            // Only the name after the last backslash is written to the output
                            // window, and any error while writing that line is ignored.
                            fileName = fileName.Substring(fileName.LastIndexOf(@"\") + 1);
                            this.OutputWindow.RichTextBox.Text = "Saved: " + fileName + "\n" + this.OutputWindow.RichTextBox.Text;
                        }
                        catch (Exception exception) { }
                    }
                }
                else result = false;
            }
            return result;
        }

        private void Toolbox_Load(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">Whether the managed resources need to be disposed or not.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }
        /// <summary>
        /// Stores the window's position, size and maximized state in DesignerPreferences under keys
        /// formed from the form's Name; a form named DesignerShell writes DesignerShell.X,
        /// DesignerShell.Width and so on. Errors while storing are ignored so they never block
        /// closing. The saved-state check runs only when this form itself is the sender, and a
        /// false result cancels the close.
        /// </summary>
        public void Form_Closing(object sender, System.ComponentModel.CancelEventArgs cArgs)
        {
            try
            {
                DesignerPreferences.SetValue("D", "D");
                DesignerPreferences.SetValue(this.Name.ToString() + ".X", this.Location.X.ToString());
                DesignerPreferences.SetValue(this.Name.ToString() + ".Y", this.Location.Y.ToString());
                DesignerPreferences.SetValue(this.Name.ToString() + ".Width", this.Size.Width.ToString());
                DesignerPreferences.SetValue(this.Name.ToString() + ".Height", this.Size.Height.ToString());
                // Maximized is stored as the text TRUE or FALSE, matching the text flags used
                // elsewhere in the preferences.
                DesignerPreferences.SetValue(this.Name.ToString() + ".Maximized", (this.WindowState == FormWindowState.Maximized ? "TRUE" : "FALSE"));
            }
            catch (Exception exception)
            { }
            // With any other sender, the placement is stored, but open documents are not asked to
            // save.
            if (sender == this)
            {
                if (!IsSaved())
                    cArgs.Cancel = true;
            }

        }

        /// <summary>
        /// The written text is msgstring followed directly by ex.Message with no separator, so
        /// "UiBtnNew_Click" and "Bad value" give "UiBtnNew_ClickBad value".
        /// </summary>
        public void LogError(Exception ex, string msgstring)
        {
            Gallanex.Common.Utilities.LogError.Write(ex, msgstring + ex.Message);
        }

        /// <summary>
        /// Adds a math function. It opens frmMathFunctionEdit for the Contact table and the current
        /// entity, with default flags preset. On OK it appends a row to the MathFunctions table,
        /// saves the data set and refetches the functions grid.
        /// </summary>
        private void UiBtnNew_Click(object sender, EventArgs e)
        {
            try
            {
                Cursor.Current = Cursors.WaitCursor;
                Preferences_Impact _Pref = null;
                _Pref = new Preferences_Impact(
                                           Environment.GetFolderPath(Environment.SpecialFolder.Personal) +
                                          "\\\\Gallanex Impact V5\\\\Gallanex.UI.Toolkit\\",
                                           HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), HostFramework.CurrentDatabase);
                _Pref.CurrentDatabaseName = HostFramework.CurrentDatabase;
                frmMathFunctionEdit newMath = new frmMathFunctionEdit(null, HostFramework, ACTData.ACTTableName.Contact, Entityname, _Pref, true);


                // Defaults shown in the dialog: the function is active and runs on field changes,
                // but not on form open or close. The flags are the strings TRUE and FALSE, as the
                // row columns store them.
                newMath.isActive = "TRUE";
                newMath.isActiveFieldChanged = "TRUE";
                newMath.isActiveFormClose = "FALSE";
                newMath.isActiveFormOpen = "FALSE";

                if (newMath.ShowDialog() == DialogResult.OK)
                {
                    DataRow Row = oDSMathFunctions.Tables["MathFunctions"].NewRow();
                    Row["Active"] = newMath.isActive;
                    Row["RunonStartup"] = newMath.isRunonStartup;
                    Row["ActiveFieldChanged"] = newMath.isActiveFieldChanged;
                    Row["ActiveFormClose"] = newMath.isActiveFormClose;
                    Row["ActiveFormOpen"] = newMath.isActiveFormOpen;
                    Row["Name"] = newMath.NameText;
                    Row["Formula"] = newMath.FormulaText;
                    // Field names are stored wrapped in square brackets, so Total becomes [Total];
                    // an empty or null field text becomes [].
                    Row["ResultField"] = "[" + newMath.ResultsFieldText + "]";
                    Row["OverRideField"] = "[" + newMath.OverrideFieldText + "]";
                    Row["OrderID"] = newMath.OrderID;
                    oDSMathFunctions.Tables["MathFunctions"].Rows.Add(Row);
                    // The data set is saved as soon as the row is added, and Refetch reloads the
                    // grid so the new function appears.
                    DesignerPreferences.SaveMathFunctionsDataSet(sDSMathFunctionsNameandPath, oDSMathFunctions);
                    GridEX_Functions.Refetch();
                }
            }
            catch (Exception exc)
            {
                // Failures are logged under the handler's name; if one happens before Rows.Add, no
                // row is added.
                LogError(exc, "UiBtnNew_Click");
            }
        }

        private void UiBtnEdit_Click(object sender, EventArgs e)
        {
            OpenEditForm();
        }
    }
}
