/*
 * Routes every menu, toolbar and command-bar click of the designer window through one switch on
 * the command key. That switch creates or opens design documents as tabs, saves and runs them
 * through the active tab's loader, sends editing and layout verbs to PerformAction, and toggles
 * docked panels. Closing the window first records its placement in the preferences store, then
 * asks each tab's loader to save, and cancels the close if any tab declines. The math-functions
 * panel edits rows of one shared data set, and each change writes the whole set back to its file
 * and refetches the grid.
 */
using System;
using System.Drawing;
using System.Xml;
using System.IO;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Data;
using System.Reflection;


using Microsoft.CSharp;

namespace Gallanex.UI.Designer
{
	/// <summary>
	/// Shell for the designer window
	/// </summary>
	public partial class DesignerShell : System.Windows.Forms.Form
	{
        /// <summary>
        /// Central dispatcher. Every other command handler below forwards its arguments here
        /// unchanged, so a key behaves the same whichever bar raised it. A key that matches no case
        /// falls out of the switch and nothing happens.
        /// </summary>
        private void uiCommandBar1_CommandClick(object sender, Janus.Windows.UI.CommandBars.CommandEventArgs e)
        {
            switch (e.Command.Key)
            {
                case "mnuFileNewForm":
                    try
                    {
                        // Each kind of new document has its own counter, raised before the host is
                        // created. The first new form is captioned "Form1" and the next "Form2".
                        // An attempt that then throws has still used up its number.
                        _formCount++;
                        // The root component type, the loader type picked from the menu, and the
                        // framework, entity name and entity descriptor all go to GetNewHost, so
                        // the new surface is tied to the current entity. AddTabForNewHost then
                        // places the returned host in a tab under the given caption.
                        Host.HostControl newHost = _hostSurfaceManager.GetNewHost(typeof(Form), this.CurrentMenuSelectionLoaderType, null, null, this.HostFramework, this.Entityname, this.EntityDescriptor);
                        this.AddTabForNewHost("Form" + _formCount.ToString(), newHost);
                        break;
                    }
                    catch (System.Exception ex)
                    {
                        this.LogError(ex, "Error creating form: " + ex.Message);
                        break;
                    }
                case "mnuFileNewUserControl":
                    try
                    {
                        _userControlCount++;
                        // Same path as a new form, but with a UserControl root and its own
                        // counter, so captions run "UserControl1", "UserControl2" and so on.
                        Host.HostControl newHost = _hostSurfaceManager.GetNewHost(typeof(UserControl), this.CurrentMenuSelectionLoaderType, null, null, this.HostFramework, this.Entityname, this.EntityDescriptor);
                        this.AddTabForNewHost("UserControl" + _userControlCount.ToString(), newHost);
                        break;
                    }
                    catch (System.Exception ex)
                    {
                        this.LogError(ex, "Error creating User Control: " + ex.Message);
                        break;
                    }
                case "mnuFileNewComponent":
                    try
                    {
                        _componentCount++;
                        // Same path with a plain Component as the root, counted separately from
                        // forms and user controls.
                        Host.HostControl newHost = _hostSurfaceManager.GetNewHost(typeof(System.ComponentModel.Component), this.CurrentMenuSelectionLoaderType, null, null, this.HostFramework, this.Entityname, this.EntityDescriptor);
                        this.AddTabForNewHost("Component" + _componentCount.ToString(), newHost);
                        break;
                    }
                    catch (System.Exception ex)
                    {
                        this.LogError(ex, "Error creating User Component: " + ex.Message);
                        break;
                    }
                case "mnuFileNewGrapher":
                    try
                    {
                        _grapherCount++;
                        // The root here is Host.MyTopLevelComponent. The caption prefix is
                        // "CustomDesigner", and the number comes from _grapherCount.
                        Host.HostControl newHost = _hostSurfaceManager.GetNewHost(typeof(Host.MyTopLevelComponent), this.CurrentMenuSelectionLoaderType, null, null, this.HostFramework, this.Entityname, this.EntityDescriptor);
                        this.AddTabForNewHost("CustomDesigner" + _grapherCount.ToString(), newHost);
                        break;
                    }
                    catch (System.Exception ex)
                    {
                        this.LogError(ex, "Error creating User Graph: " + ex.Message);
                        break;
                    }
                // The three loader-type keys share the open path with mnuFileOpen, so choosing one
                // shows the same file dialog. The key itself is not passed on: GetNewHost receives
                // only the chosen file name and nulls.
                case "mnuFileTypeBasicDesgnLoader":
                case "mnuFileTypeNoLoader":
                case "mnuFileTypeCodeDomDesignLoader":
                case "mnuFileOpen":
                    try
                    {
                        String fullFileName = null;
                        OpenFileDialog od = new OpenFileDialog();
                        AssemblyInfo ai = new AssemblyInfo();
                        od.DefaultExt = "dly";
                        // The filter has two entries: the company name from the assembly info
                        // paired with *.dly, then "All Files". The same company name is used as
                        // the dialog title.
                        od.Filter = ai.Company + "|*.dly|All Files| *.*";
                        od.Title = ai.Company;
                        if (od.ShowDialog() == DialogResult.OK)
                        {
                            fullFileName = od.FileName;
                        }
                        // The dialog is disposed before the result is checked. If the user
                        // cancelled, fullFileName is still null and the handler returns without
                        // creating a host or a tab.
                        od.Dispose();
                        if (fullFileName == null) return;
                        // The form counter is raised even though the opened tab takes its caption
                        // from the file name. After one open, the next new form is therefore
                        // captioned "Form2".
                        _formCount++;
                        Host.HostControl newHost = _hostSurfaceManager.GetNewHost(fullFileName, null, null, null);

                        // All eight toolbox panels are repointed at the opened document's designer
                        // host, replacing whatever host they held before.
                        this.myToolboxExistingField.DesignerHost = newHost.DesignerHost;
                        this.myToolboxNewFields.DesignerHost = newHost.DesignerHost;
                        this.myToolboxChildLists.DesignerHost = newHost.DesignerHost;
                        this.myToolboxParentLists.DesignerHost = newHost.DesignerHost;
                        this.myToolboxGenericControls.DesignerHost = newHost.DesignerHost;
                        this.myToolboxSpecializedControls.DesignerHost = newHost.DesignerHost;
                        this.myToolboxCodeSnippets.DesignerHost = newHost.DesignerHost;
                        this.myToolboxContainerControls.DesignerHost = newHost.DesignerHost;
                       
                        // The tab caption is the file name without folder or extension.
                        // For example, "C:\Forms\Contact.dly" gives "Contact".
                        TabPage tp = new TabPage(Path.GetFileNameWithoutExtension(fullFileName));
                        // The tab's Tag records a loader type chosen from the end of the file
                        // name: "xml" and "dly" map to the basic loader, "cs" and "vb" to the
                        // CodeDom loader. Any other ending leaves Tag null. The check compares raw
                        // text with no dot, so only the last characters matter.
                        if (fullFileName.EndsWith("xml"))
                            tp.Tag = Host.LoaderType.BasicDesignerLoader;
                        else if (fullFileName.EndsWith("dly"))
                            tp.Tag = Host.LoaderType.BasicDesignerLoader;
                        else if (fullFileName.EndsWith("cs") || fullFileName.EndsWith("vb"))
                            tp.Tag = Host.LoaderType.CodeDomDesignerLoader;

                        // The host fills its tab. The tab is added last and then selected by index
                        // Count - 1, which makes it the active document for the commands that
                        // follow.
                        newHost.Parent = tp;
                        newHost.Dock = System.Windows.Forms.DockStyle.Fill;
                        tabControl2.TabPages.Add(tp);
                        tabControl2.SelectedIndex = tabControl2.TabPages.Count - 1;
                        // Output lines are put in front of the existing text, so the newest
                        // message is always at the top of the output box.
                        this.OutputWindow.RichTextBox.Text = "Opened: " + tp.Text.ToString() + "\n" + OutputWindow.RichTextBox.Text; 
                        break;
                    }
                    catch (System.Exception ex)
                    {
                        // Only the message text is kept: a new exception built from it is passed
                        // to LogError in place of the caught one.
                        String exMessage = "Error opening file: " + ex.Message;
                        LogError(new Exception(exMessage), exMessage);
                        break;
                    }
                // Both close keys call FileClose. One returns and the other breaks, but nothing
                // follows the switch, so both end the handler the same way.
                case "mnuClose":
                    this.FileClose();
                    return;
                case "mnuFileClose":
                    this.FileClose();
                    break;
                // Both save keys run FileSave and then show the same fixed confirmation box.
                case "mnuSave":
                    this.FileSave();
                    MessageBox.Show("File was saved.", "Gallanex Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    break;
                case "mnuFileSave":
                    this.FileSave();
                    MessageBox.Show("File was saved.", "Gallanex Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return;

                case "mnuSaveAs":
                    // Save As is refused for documents with no loader and for those using the
                    // CodeDom loader. Each refusal goes to LogError with the same text as message
                    // and exception.
                    if (CurrentActiveDocumentLoaderType == Host.LoaderType.NoLoader)
                    {
                        String exMessage = "Cannot persist document created without loaders";
                        LogError(new Exception(exMessage), exMessage);
                    }
                    else
                    {
                        if (CurrentActiveDocumentLoaderType == Host.LoaderType.CodeDomDesignerLoader)
                        {
                            String exMessage = "Cannot persist document created using CodeDomDesignerLoader";
                            LogError(new Exception(exMessage), exMessage);
                        }
                        else
                        {
                            //saving math functions data
                            this.DesignerPreferences.SaveMathFunctionsDataSet(sDSMathFunctionsNameandPath, oDSMathFunctions);
                            // For a basic-loader document, the math-functions data set is written
                            // first and then the loader's Save(true) runs. The window title is
                            // built after the save, so it shows the loader's fileName as it stands
                            // at that point.
                            Host.HostControl cHostControl = CurrentDocumentsHostControl;
                            ((Loader.BasicHostLoader)cHostControl.HostSurface.Loader).Save(true);
                            this.Text = "Impact Designer - " + ((Loader.BasicHostLoader)cHostControl.HostSurface.Loader).fileName;
                        }
                    }
                    break;
                case "mnuFileRun":
                    {
                        bool isCodeDomDesignerLoader;
                        // isCodeDomDesignerLoader is true only when the active document's loader
                        // type is neither NoLoader nor BasicDesignerLoader. NoLoader documents
                        // take the same branch as basic-loader ones.
                        if (CurrentActiveDocumentLoaderType != Host.LoaderType.NoLoader)
                        {
                            if (CurrentActiveDocumentLoaderType == Host.LoaderType.BasicDesignerLoader)
                                isCodeDomDesignerLoader = false;
                            else
                                isCodeDomDesignerLoader = true;
                        }
                        else
                            isCodeDomDesignerLoader = false;
                        if (!isCodeDomDesignerLoader)
                        {
                            // The loader is cast to the class that matches the chosen branch
                            // before Run is called on it.
                            Host.HostControl cHostControl = CurrentDocumentsHostControl;
                            ((Loader.BasicHostLoader)cHostControl.HostSurface.Loader).Run();
                        }
                        else
                        {
                            Host.HostControl cHostControl = CurrentDocumentsHostControl;
                            ((Loader.CodeDomHostLoader)cHostControl.HostSurface.Loader).Run();
                        }
                    }
                    break;
                case "mnuFilePageSetup":
                    break;
                case "mnuFilePrint":
                    break;
                case "mnuFileExit":
                    this.Close();
                    break;
                // Edit and layout keys map to PerformAction verb strings. Most verbs are the key
                // without its "mnu" or "mnuEdit" prefix, but some differ: mnuViewTabOrder sends
                // "TabOrder", mnuEditAlignLefts sends "AlignLeft", and mnuEditAlignCenters sends
                // "AlignVerticalCenters".
                case "mnuEditUndo":
                    this.PerformAction("Undo");
                    break;
                case "mnuEditRedo":
                    this.PerformAction("Redo");
                    break;
                case "mnuEditCut":
                    this.PerformAction("Cut");
                    break;
                case "mnuEditCopy":
                    this.PerformAction("Copy");
                    break;
                case "mnuEditPaste":
                    this.PerformAction("Paste");
                    break;
                case "mnuEditDelete":
                    this.PerformAction("Delete");
                    break;
                case "mnuEditUndoAll":
                    {
                        // Undo-all needs the active document to have a BasicHostLoader with a file
                        // name. For the prompt, the name is cut after the last backslash, so
                        // "C:\Forms\Contact.dly" shows as "Contact.dly". With no backslash,
                        // LastIndexOf gives -1 and the whole name is kept.
                        Host.HostControl cHostControl = CurrentDocumentsHostControl;
                        string fName = ((Loader.BasicHostLoader)cHostControl.HostSurface.Loader).fileName;
                        fName = fName.Substring(fName.LastIndexOf("\\") + 1);
                        // The prompt offers only Yes and No. A No answer matches no case, so the
                        // file and the tab are left untouched.
                        switch (MessageBox.Show("Undo all Toolkit changes to " + fName + "?", "Gallanex Toolkit", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation))
                        {
                            case DialogResult.Cancel:
                                return;
                            // On Yes, the document's file is deleted from disk and the action is
                            // noted in the output box. The currently selected tab is then removed.
                            case DialogResult.Yes:
                                //delete the file
                                File.Delete(((Loader.BasicHostLoader)cHostControl.HostSurface.Loader).fileName);
                                //print to output window
                                OutputWindow.RichTextBox.Text = "Undo All Toolkit changes: " + fName + "\n" + OutputWindow.RichTextBox.Text;
                                tabControl2.TabPages.RemoveAt(tabControl2.SelectedIndex);
                                
                                // If that was the last tab, the whole window is closed. Closing
                                // runs Form_Closing, whose IsSaved loop finds no tabs and so lets
                                // the close go ahead; the closing notice is shown after that call.
                                if (tabControl2.TabCount < 1)
                                {
                                    this.Close();
                                }
                                MessageBox.Show("You need to close the open form in ACT! to complete the undo.", "Gallanex Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                                break;
                        }
                    }
                    break;
                case "mnuEditSelectAll":
                    // Like the edit verbs above, each of the following keys only forwards a verb
                    // name, and its effect is decided by PerformAction.
                    this.PerformAction("SelectAll");
                    break;
                case "mnuArrangeBottom":
                    this.PerformAction("ArrangeBottom");
                    break;
                case "mnuArrangeIcons":
                    this.PerformAction("ArrangeIcons");
                    break;
                case "mnuBringForward":
                    this.PerformAction("BringForward");
                    break;
                case "mnuBringToFront":
                    this.PerformAction("BringToFront");
                    break;
                case "mnuCenterHorizontally":
                    this.PerformAction("CenterHorizontally");
                    break;
                case "mnuCenterVertically":
                    this.PerformAction("CenterVertically");
                    break;
                case "mnuDocumentOutline":
                    this.PerformAction("DocumentOutline");
                    break;
                case "mnuF1Help":
                    this.PerformAction("F1Help");
                    break;
                case "mnuGroup":
                    this.PerformAction("Group");
                    break;
                case "mnuHorizSpaceConcatenate":
                    this.PerformAction("HorizSpaceConcatenate");
                    break;
                case "mnuHorizSpaceDecrease":
                    this.PerformAction("HorizSpaceDecrease");
                    break;
                case "mnuHorizSpaceIncrease":
                    this.PerformAction("HorizSpaceIncrease");
                    break;
                case "mnuHorizSpaceMakeEqual":
                    this.PerformAction("HorizSpaceMakeEqual");
                    break;
                case "mnuLineupIcons":
                    this.PerformAction("LineupIcons");
                    break;
                case "mnuLockControls":
                    this.PerformAction("LockControls");
                    break;
                case "mnuProperties":
                    this.PerformAction("Properties");
                    break;
                case "mnuPropertiesWindow":
                    this.PerformAction("PropertiesWindow");
                    break;
                case "mnuSendBackward":
                    this.PerformAction("SendBackward");
                    break;
                case "mnuSendToBack":
                    this.PerformAction("SendToBack");
                    break;
                case "mnuViewGrid":
                    this.PerformAction("ViewGrid");
                    break;
                case "mnuShowGrid":
                    this.PerformAction("ShowGrid");
                    break;
                case "mnuShowLargeIcons":
                    this.PerformAction("ShowLargeIcons");
                    break;
                case "mnuSizeToControl":
                    this.PerformAction("SizeToControl");
                    break;
                case "mnuSizeToControlHeight":
                    this.PerformAction("SizeToControlHeight");
                    break;
                case "mnuSizeToControlWidth":
                    this.PerformAction("SizeToControlWidth");
                    break;
                case "mnuSizeToFit":
                    this.PerformAction("SizeToFit");
                    break;
                case "mnuSizeToGrid":
                    this.PerformAction("SizeToGrid");
                    break;
                case "mnuSnapToGrid":
                    this.PerformAction("SnapToGrid");
                    break;
                case "mnuViewTabOrder":
                    this.PerformAction("TabOrder");
                    break;
                case "mnuVerbFirst":
                    this.PerformAction("VerbFirst");
                    break;
                case "mnuVerbLast":
                    this.PerformAction("VerbLast");
                    break;
                case "mnuVertSpaceConcatenate":
                    this.PerformAction("VertSpaceConcatenate");
                    break;
                case "mnuVertSpaceDecrease":
                    this.PerformAction("VertSpaceDecrease");
                    break;
                case "mnuVertSpaceIncrease":
                    this.PerformAction("VertSpaceIncrease");
                    break;
                case "mnuViewCode":
                    this.PerformAction("ViewCode");
                    break;
                case "mnuEditAlignLefts":
                    this.PerformAction("AlignLeft");
                    break;
                case "mnuEditAlignCenters":
                    this.PerformAction("AlignVerticalCenters");
                    break;
                case "mnuEditAlignRights":
                    this.PerformAction("AlignRight");
                    break;
                case "mnuEditAlignTops":
                    this.PerformAction("AlignTop");
                    break;
                case "mnuEditAlignMiddles":
                    this.PerformAction("AlignHorizontalCenters");
                    break;
                case "mnuEditAlignBottoms":
                    this.PerformAction("AlignBottom");
                    break;
                case "mnuViewToolbox":
                    // Each view key flips the Closed flag of its docked panel, found in the panel
                    // manager by the panel's Name. One click shows a hidden panel and the next
                    // click hides it again.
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
                    // SwitchToCode receives a language label; the three keys send "Xml", "VB" and
                    // "C#".
                    SwitchToCode("Xml");
                    break;
                case "mnuViewCodeVB":
                    SwitchToCode("VB");
                    break;
                case "mnuViewCodecSharp":
                    SwitchToCode("C#");
                    break;
                case "mnuGeneralOptions":
                    Host.HostControl hst = CurrentDocumentsHostControl;
                    // Every selected object is cast to Control, so the selection is expected to
                    // hold only controls. Tags are read through ToString, and a tag holding both
                    // markers adds two to the count.
                    Object[] myArray = hst.HostSurface.GetSelectedControls();
                    int countOfNotRemovable = 0;
                    for (int i = 0; i < myArray.Length; i++)
                    {
                        Control ctrl = (Control)myArray[i];
                        if (ctrl.Tag != null)
                        {
			                if (ctrl.Tag.ToString().Contains("Originated=NATIVE")) countOfNotRemovable += 1;
                            if (ctrl.Tag.ToString().Contains("isRemovable=FALSE")) countOfNotRemovable += 1;
                        }
                    }
                    // With exactly one control selected, the options dialog is opened for that
                    // control's type. With none or several, it is opened for TextBox.
                    if (myArray.Length == 1)
                    {
                        Form frmOptionsForm = new frmOptions(myArray[0].GetType(), this.DesignerPreferences);
                        frmOptionsForm.ShowDialog();
                    }
                    else
                    {
                        Form frmOptionsForm = new frmOptions(typeof(System.Windows.Forms.TextBox), this.DesignerPreferences);
                        frmOptionsForm.ShowDialog();
                    }
                    // After the dialog, a new preferences object is built from the path personal
                    // folder\company\description\ and replaces the one that was passed to the
                    // dialog. The designer selection is then cleared.
                    this.DesignerPreferences = new Gallanex.UI.Designer.Components.PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\" + assemblyinfo.Company + "\\" + assemblyinfo.Description + "\\");
                    this.PerformAction("SelectNone");
                    break;
                case "mnuViewTableCreate":
                    // Table creation builds a preferences object from a fixed folder under the
                    // personal folder plus the workgroup path. It loads the sub-entity parameters
                    // for the current database and then shows the template picker; nothing more
                    // happens unless the picker returns OK.
                    Gallanex.Common.Classes.Preferences_Impact pi = null;
                    pi = new Gallanex.Common.Classes.Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\Gallanex Impact V4\\\\Gallanex.UI.Toolkit\\", this.HostFramework.SupplementalFileManager.Workgroup.Path.ToString());
                    pi.CurrentDatabaseName = this.HostFramework.CurrentDatabase;
                    DataSet dbParameters = pi.GetSubEntitiesDataSet(this.HostFramework);
                    Gallanex.Common.Classes.frmEntityTemplates frmTemplate = new Gallanex.Common.Classes.frmEntityTemplates();
                    if (frmTemplate.ShowDialog() == DialogResult.OK)
                    {
                        // Templates whose location is "DEMO_DATA" are refused. Any other template
                        // goes ahead only if the user may modify the database. Otherwise the
                        // message shown depends on whether the database is a subscriber copy.
                        if (frmTemplate.TemplateLocation == "DEMO_DATA")
                        {
                            MessageBox.Show("Can not add a template with demo data in the designer. Please select a different template.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                        }
                        else if (Gallanex.Common.Classes.ACTData.CanUserModifyDatabase(HostFramework))
                        {
                            Act.Framework.CustomEntities.CustomEntityDescriptor myEntityDescriptor = null;
                            if (frmTemplate.TemplateName != null)
                            {
                                // A failed descriptor lookup is swallowed, so the define form then
                                // opens with a null descriptor.
                                try
                                {
                                    myEntityDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(this.HostFramework, frmTemplate.TemplateName);
                                }
                                catch (System.Exception ex)
                                { }
                            }
                            bool importXml = false;
                            // importXml is true only when both the template name and the template
                            // location are non-null. The single & evaluates both property reads.
                            if (frmTemplate.TemplateName != null & frmTemplate.TemplateLocation != null)
                            {
                                importXml = true;
                            }
                            Gallanex.Common.Classes.frmEntityDefine frmDefineEntity = new Gallanex.Common.Classes.frmEntityDefine(null, this.HostFramework, myEntityDescriptor, dbParameters, frmTemplate.TemplateName, frmTemplate.TemplateLocation, importXml, pi, true);
                            frmDefineEntity.ShowDialog();
                            // The parameter data set that was handed to the define form is saved
                            // back through pi once the form closes.
                            pi.SaveSubEntitiesDataSet(dbParameters);
                        }
                        else
                        {
                            if (HostFramework.ActDatabase.IsSubscriber)
                            {
                                MessageBox.Show("You cannot make changes to a remote database .", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information);
                            }
                            else
                            {
                                MessageBox.Show("You do not have privileges to make changes to the database .", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                            }
                        }
                    }
                    // The child-list toolbox items are rebuilt on every path through this case,
                    // including when the template picker was cancelled.
                    myToolboxChildLists.AddToolboxItemsCustomControls(this.HostFramework, this.Entityname);
                    break;
                case "mnuViewTable":
                    Act.Framework.CustomEntities.CustomEntityDescriptor myEntityDescriptorSel = null;
                    // Unlike table creation, this looks up the descriptor for the current
                    // Entityname with no try/catch around it. It opens the define form with no
                    // template and importXml false, then rebuilds the child-list items and
                    // refreshes the whole toolbox.
                    myEntityDescriptorSel = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(this.HostFramework, this.Entityname);
                    // pi and dbParameters were declared in the mnuViewTableCreate section. All
                    // switch sections share one scope, so here they are only assigned.
                    pi = null;
                    pi = new Gallanex.Common.Classes.Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\Gallanex Impact V4\\\\Gallanex.UI.Toolkit\\", this.HostFramework.SupplementalFileManager.Workgroup.Path.ToString());
                    pi.CurrentDatabaseName = this.HostFramework.CurrentDatabase;
                    dbParameters = pi.GetSubEntitiesDataSet(this.HostFramework);
                    Gallanex.Common.Classes.frmEntityDefine frm2 = new Gallanex.Common.Classes.frmEntityDefine(null, this.HostFramework, myEntityDescriptorSel, dbParameters, null, null, false, pi, true);
                    frm2.ShowDialog(); 
                    myToolboxChildLists.AddToolboxItemsCustomControls(this.HostFramework, this.Entityname);
                    this.RefreshToolbox();
                    break;
                case "mnuViewField":
                    // This is a menu unused at the present time
                    break;
                case "mnuViewToolbar":
                    // The navigation bar is found by control name and its visibility is toggled.
                    // If no control has that name, nothing is toggled, and the designer selection
                    // is cleared either way.
                    UserControl  tlbItem = (UserControl)Gallanex.Common.Classes.ACTAPPFunctions.FindControlByName("USRPANELNAVBARV2", this);
                    if (tlbItem != null)
                    {
                        tlbItem.Visible = !tlbItem.Visible;
                    }
                    this.PerformAction("SelectNone");
                    break;
                case "mnuHelpHelp":
                    // Help hands a fixed web address to Process.Start, which opens it with the
                    // system's default handler.
                    System.Diagnostics.Process.Start("http://www.zennoza.example/Help.aspx");
                    break;
                case "mnuHelpAbout":
                    // The about form receives the current preferences object and is shown modally.
                    Form frmAboutForm = new frmAbout(this.DesignerPreferences);
                    frmAboutForm.ShowDialog();
                    break;
            }
        }

        /// <summary>
        /// The uiToolbar_CommandClick event handler.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="Janus.Windows.UI.CommandBars.CommandEventArgs"/> instance containing the event data.</param>
        private void uiToolbar_CommandClick(object sender, Janus.Windows.UI.CommandBars.CommandEventArgs e)
        {
            // Each handler in this group passes sender and args unchanged to
            // uiCommandBar1_CommandClick, so the dispatcher's switch is the only place where
            // command keys are interpreted.
            this.uiCommandBar1_CommandClick(sender, e);
        }

        /// <summary>
        /// The uiCommandBar1_CommandClick_1 event handler.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="Janus.Windows.UI.CommandBars.CommandEventArgs"/> instance containing the event data.</param>
        private void uiCommandBar1_CommandClick_1(object sender, Janus.Windows.UI.CommandBars.CommandEventArgs e)
        {
            this.uiCommandBar1_CommandClick(sender, e);
        }

        /// <summary>
        /// The uiCommandBar1_CommandClick_2 event handler.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="Janus.Windows.UI.CommandBars.CommandEventArgs"/> instance containing the event data.</param>
        private void uiCommandBar1_CommandClick_2(object sender, Janus.Windows.UI.CommandBars.CommandEventArgs e)
        {
            this.uiCommandBar1_CommandClick(sender, e);
        }

        /// <summary>
        /// The uiToolbar_CommandClick_1 event handler.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="Janus.Windows.UI.CommandBars.CommandEventArgs"/> instance containing the event data.</param>
        private void uiToolbar_CommandClick_1(object sender, Janus.Windows.UI.CommandBars.CommandEventArgs e)
        {
            this.uiCommandBar1_CommandClick(sender, e);
        }

        /// <summary>
        /// The uiMenuBar_CommandClick event handler.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="Janus.Windows.UI.CommandBars.CommandEventArgs"/> instance containing the event data.</param>
        private void uiMenuBar_CommandClick(object sender, Janus.Windows.UI.CommandBars.CommandEventArgs e)
        {
            this.uiCommandBar1_CommandClick(sender, e);
        }



        protected override void OnPaint(System.Windows.Forms.PaintEventArgs pe)
		{
			base.OnPaint(pe);
		}

		/// <summary>
		/// Walks every tab, taking each tab's first child control as its HostControl. Only tabs
		/// whose loader is a BasicHostLoader are asked, through PromptDispose; other tabs are
		/// skipped and count as saved. A false answer clears the result, but the loop continues, so
		/// every remaining tab is still asked.
		/// </summary>
		protected bool IsSaved()
		{
			Host.HostControl cHostControl;
			bool allFilesSaved = true;
			foreach (TabPage tp in tabControl2.TabPages)
			{
				cHostControl = (Host.HostControl)tp.Controls[0];
                // The math-functions data set is written once for each tab, and before the loader
                // check, so it is written even for tabs that are skipped.
                this.DesignerPreferences.SaveMathFunctionsDataSet(sDSMathFunctionsNameandPath, oDSMathFunctions);
                if (!(cHostControl.HostSurface.Loader is Loader.BasicHostLoader))
                    continue;
				// A true result from PromptDispose counts the tab as saved. If the loader has a
				// file name, "Saved: name" is then put in front of the output text.
				if (((Loader.BasicHostLoader)cHostControl.HostSurface.Loader).PromptDispose())
				{
					string fName = ((Loader.BasicHostLoader)cHostControl.HostSurface.Loader).fileName;
					if (fName != null)
					{
						try{
							// The short name is the part after the last backslash. Any failure
							// while trimming or writing the output line is ignored, so the loop
							// goes on to the next tab.
							fName = fName.Substring(fName.LastIndexOf("\\") + 1);
                            this.OutputWindow.RichTextBox.Text = "Saved: " + fName + "\n" + OutputWindow.RichTextBox.Text; 
						}catch (Exception ex){}
                    }
				}
				else
				{
					allFilesSaved = false;
				}
			}
		    return allFilesSaved;
		}

        private void Toolbox_Load(object sender, System.EventArgs e)
        {

        }

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// components is disposed only on an explicit dispose, not when called from a
			// finalizer. The base form's own cleanup runs in both cases.
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		/// <summary>
		/// Stores the window's X, Y, width, height and maximized state under keys prefixed with the
		/// form's Name. For example, a form named "DesignerShell" at x 100 writes "DesignerShell.X"
		/// = "100". Any failure while storing is ignored, so it cannot cancel the close. The save
		/// check runs only when this form itself raised the event, and the close is cancelled if
		/// IsSaved reports any tab that was not saved.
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
                DesignerPreferences.SetValue(this.Name.ToString() + ".Maximized", WindowState == System.Windows.Forms.FormWindowState.Maximized ? "TRUE" : "FALSE");
            }
            catch (Exception ex)
            {}
			if (sender == this) 
			{
				if (!IsSaved())
					cArgs.Cancel = true;
			}


		}

        public void LogError(System.Exception ex, string msgstring)
        {
            // Each call rebuilds assemblyinfo and a new preferences object before writing.
            assemblyinfo = new AssemblyInfo();
            this.DesignerPreferences = new Gallanex.UI.Designer.Components.PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\" + assemblyinfo.Company + "\\" + assemblyinfo.Description + "\\");

            // The text written is msgstring with ex.Message appended and no separator, so
            // "UiBtnNew_Click" and a message "Bad" are written as "UiBtnNew_ClickBad". The file
            // name and file version come from the FileVersionInfo of the assembly that holds
            // AssemblyInfo.
            Gallanex.Common.Utilities.LogError.Write(ex, msgstring + ex.Message
                , System.Diagnostics.FileVersionInfo.GetVersionInfo(assemblyinfo.GetType().Assembly.Location).FileName
                , System.Diagnostics.FileVersionInfo.GetVersionInfo(assemblyinfo.GetType().Assembly.Location).FileVersion.ToString());
        }

        /// <summary>
        /// Opens the formula editor for a new function. On OK, an active row is added to the
        /// MathFunctions table, the whole data set is written to its file, and the grid is
        /// refetched. On Cancel, nothing is added.
        /// </summary>
        private void UiBtnNew_Click(object sender, EventArgs e)
        {
            try
            {
                Gallanex.Common.Toolkit.frmMathFunctionEdit frmMiFunctionEdit = new Gallanex.Common.Toolkit.frmMathFunctionEdit(Gallanex.Common.Classes.ACTData.ACTTableName.uiActivity, Entityname, null, true);
                if (frmMiFunctionEdit.ShowDialog() == DialogResult.OK)
                {
                    System.Data.DataRow dr = oDSMathFunctions.Tables["MathFunctions"].NewRow();
                    dr["Active"] = true;
                    dr["Name"] = frmMiFunctionEdit.NameText;
                    dr["Formula"] = frmMiFunctionEdit.FormulaText;
                    // '[' is a char, and adding a string to it yields a string, so a field "Total"
                    // is stored as "[Total]". An empty field name is stored as "[]".
                    dr["ResultField"] = '[' + frmMiFunctionEdit.ResultsFieldText + ']';
                    dr["OverRideField"] = '[' + frmMiFunctionEdit.OverrideFieldText + ']';
                    dr["OrderID"] = frmMiFunctionEdit.OrderID;
                    dr["Dynamic"] = frmMiFunctionEdit.Dynamic;
                    oDSMathFunctions.Tables["MathFunctions"].Rows.Add(dr);
                    this.DesignerPreferences.SaveMathFunctionsDataSet(sDSMathFunctionsNameandPath, oDSMathFunctions);
                    GridEX_Functions.Refetch();
                    
                }
            }
            catch (Exception ex){LogError(ex, "UiBtnNew_Click");}
        }

        private void UiBtnEdit_Click(object sender, EventArgs e)
        {
            OpenEditForm();
        }

        private void UiBtnDelete_Click(object sender, EventArgs e)
        {
            try
            {
                // The confirmation names the grid's current row. On Yes, that row's underlying
                // DataRow is removed from the table, the data set is saved and the grid is
                // refetched. Any exception goes to LogError.
                if (MessageBox.Show("Are you sure you want to delete the formula named: " + ((System.Data.DataRowView)GridEX_Functions.GetRow().DataRow)["Name"] + "?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) == DialogResult.Yes)
                {
                    System.Data.DataRow dr = ((System.Data.DataRowView)GridEX_Functions.GetRow().DataRow).Row;
                    oDSMathFunctions.Tables["MathFunctions"].Rows.Remove(dr);
                    this.DesignerPreferences.SaveMathFunctionsDataSet(sDSMathFunctionsNameandPath, oDSMathFunctions);
                    GridEX_Functions.Refetch();
                }
            }
            catch (Exception ex) { LogError(ex, "UiBtnDelete_Click"); }
        }
        private void UiBtnColors_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Copies the grid's current row into the editor. ResultField and OverRideField are read
        /// exactly as stored. OrderID and Dynamic are copied only when they are not DBNull, so for
        /// empty cells the editor keeps its own values.
        /// </summary>
        private void OpenEditForm()
        {
            try
            {
                Gallanex.Common.Toolkit.frmMathFunctionEdit frmMethFuncEdit = new Gallanex.Common.Toolkit.frmMathFunctionEdit(Gallanex.Common.Classes.ACTData.ACTTableName.uiActivity, Entityname, null, true);
                frmMethFuncEdit.NameText = ((System.Data.DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["Name"].ToString();
                frmMethFuncEdit.FormulaText = ((System.Data.DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["Formula"].ToString();
                frmMethFuncEdit.ResultsFieldText = ((System.Data.DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["ResultField"].ToString();
                frmMethFuncEdit.OverrideFieldText = ((System.Data.DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["OverRideField"].ToString();
                if (((System.Data.DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["OrderID"] != System.DBNull.Value)
                {
                    frmMethFuncEdit.OrderID = Convert.ToInt32(((System.Data.DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["OrderID"]);
                }
                if (((System.Data.DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["Dynamic"] != System.DBNull.Value)
                {
                    frmMethFuncEdit.Dynamic = Convert.ToBoolean(((System.Data.DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["Dynamic"]);
                }
                // On OK, every field is written back to the same row, with brackets added around
                // both field names, and then the data set is saved and the grid refetched. On
                // Cancel, the row is left as it was.
                if (frmMethFuncEdit.ShowDialog() == DialogResult.OK)
                {
                    ((System.Data.DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["Name"] = frmMethFuncEdit.NameText;
                    ((System.Data.DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["Formula"] = frmMethFuncEdit.FormulaText;
                    ((System.Data.DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["ResultField"] = '[' + frmMethFuncEdit.ResultsFieldText + ']';
                    ((System.Data.DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["OverRideField"] ='[' + frmMethFuncEdit.OverrideFieldText + ']';
                    ((System.Data.DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["OrderID"] = frmMethFuncEdit.OrderID;
                    ((System.Data.DataRowView)GridEX_Functions.GetRow(GridEX_Functions.Row).DataRow)["Dynamic"] = frmMethFuncEdit.Dynamic;
                    this.DesignerPreferences.SaveMathFunctionsDataSet(sDSMathFunctionsNameandPath, oDSMathFunctions);
                    GridEX_Functions.Refetch();
                }
            }
            catch (Exception ex) { LogError(ex, "OpenEditForm"); }
        }

        private void GridEX_Functions_DoubleClick(object sender, EventArgs e)
        {
            // Double-clicking a row opens the same edit path as the Edit button.
            OpenEditForm();

        }

        /// <summary>
        /// Rebuilds the component picker from every component in the active surface's container,
        /// skipping null entries. Each item pairs the component with its display text. Errors are
        /// written straight to the common log, not through LogError.
        /// </summary>
        private void PopulatecboControlsOnDesigner()
        {
            try
            {
                this.cboControlsOnDesigner.Items.Clear();
                // DisplayMember and ValueMember are set to "text" and "value" before the items are
                // added.
                cboControlsOnDesigner.DisplayMember = "text";
                cboControlsOnDesigner.ValueMember = "value";
                foreach (System.ComponentModel.IComponent comp in this.CurrentDocumentsHostControl.HostSurface.ComponentContainer.Components)
                {
                    if (comp != null)
                    {
                        // The display text is the component's string cut after its last "]", with
                        // the custom-control namespace removed. For example,
                        // "Gallanex.Common.Classes.CustomControls.Box [b1]" shows as "Box [b1]".
                        string s = comp.Site.Component.ToString().Substring(0, comp.Site.Component.ToString().LastIndexOf("]") + 1).Replace("Gallanex.Common.Classes.CustomControls.", "");
                        cboControlsOnDesigner.Items.Add(new Gallanex.Common.Utilities.Objects.ObjectNamed(comp, s));
                    }
                }
                // Sorted is switched on after filling, so the items are ordered by their display
                // text once all of them are in the list.
                this.cboControlsOnDesigner.Sorted = true;
            }
            catch (Exception ex) { Gallanex.Common.Utilities.LogError.Write(ex, "PopulatecboControlsOnDesigner"); }
        }

        private void propertyGrid1_PropertyValueChanged(object sender, EventArgs e)
        {

        }

	}
}
