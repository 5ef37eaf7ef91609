/*
 * Builds the designer's main window and prepares it to edit one form document. The constructor
 * first restores saved panel layouts and window bounds through the per-user preferences object. It
 * loads the math-function table found next to the target file into its grid, then calls
 * CustomInitialize to create the host surface manager and register the window's tool panels and
 * services on it by type. Next it either opens the existing file or creates a new document from an
 * entity, from an existing form or from nothing, and finally fills each toolbox for the current
 * entity. Construction failures are logged and rethrown, while the layout, bounds, default-path
 * and controls-list steps catch their own exceptions and let construction continue.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data;
using System.IO;
using DevExpress.Tutorials.Scheduling;
using Gallanex.Common.Toolkit.Util;
using Gallanex.Common.Utilities;
using Gallanex.UI.Designer.Components;
using Act.Framework;
using Act.Framework.Security;
using Gallanex.Common.GridEx;
using Gallanex.Common.Toolkit.Prompt;
using Gallanex.Common.Toolkit.Controls;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.CodeDom.Compiler;
using Act.Framework.CustomEntities;
using Janus.Windows.UI.CommandBars;
using Janus.Windows.GridEX.EditControls;
using Janus.Windows.GridEX;
using Janus.Windows.EditControls;
using System.CodeDom;
using Gallanex.Common.Toolkit.Data;

using Gallanex;

namespace Gallanex.UI.Designer
{
	/// <summary>
	/// the Designer Shell Form which serves as the IDE for the FormDesigner
	/// </summary>
	public partial class DesignerShell : System.Windows.Forms.Form
	{
        /// <summary>
        /// Folder part of the fileName given to the constructor; stays null when fileName is null
        /// or contains no backslash, because the Substring call then throws inside its own catch.
        /// </summary>
        private string defaultPath = null;


        #region Form Counter
        private int _formCount = 0;
        private int _userControlCount = 0;
        private int _componentCount = 0;
        private int _grapherCount = 0;
        /// <summary>
        /// Full path of MathFunctions.xml in the folder derived from the constructor's fileName;
        /// the math-function data set is loaded from this path.
        /// </summary>
        private string sDSMathFunctionsNameandPath;
        /// <summary>
        /// Created in CustomInitialize and holds every service registered there by type; null until
        /// that method has run.
        /// </summary>
        private Host.HostSurfaceManager _hostSurfaceManager = null;
        #endregion Form Counter

        #region Cut/Copy/Paste
        private object _clipboard = null;
        #endregion Cut/Copy/Paste

        //7.6.0 Workflow
        ActFramework HostFramework;

        #region Tab Index
        private int _prevIndex = 0;
        private int _curIndex = 0;
        #endregion Tab Index

        // loader type
        private Gallanex.UI.Designer.Host.LoaderType _selectedLoaderType = Host.LoaderType.BasicDesignerLoader;
        /// <summary>
        /// Descriptor supplied by the caller and passed on unchanged to FileOpen or to the
        /// file-creation calls in the constructor.
        /// </summary>
        public CustomEntityDescriptor EntityDescriptor;

        /// <summary>
        /// Backing store for Entityname; because it is public it can also be written directly,
        /// bypassing the property.
        /// </summary>
        public string _EntityName;
        /// <summary>
        /// Built as the very first step of construction; the saved window bounds, the panel layout
        /// folder and the math-function data set are all read through it, so it must exist before
        /// those steps run.
        /// </summary>
        private PreferencesDataSet DesignerPreferences;

		//to debug a strange write operation occuring sometimes.
		private int _Counter = 0;

        #region Designer Fields
        private System.ComponentModel.IContainer components = null;
        public System.Windows.Forms.StatusBar StatusBar;
        private ToolWindows.SolutionExplorer solutionExplorer1;
        private System.Windows.Forms.PropertyGrid propertyGrid1;
        private ToolWindows.OutputWindow OutputWindow;
        private UICommandManager uiCommandManager1;
        private UIRebar BottomRebar1;
        private UIRebar LeftRebar1;
        private UIRebar RightRebar1;
        private UIRebar TopRebar1;
        private UICommand mnuFile;
        private UICommand mnuEdit;
        private UICommand mnuView;
        private UICommand mnuHelp;
        private UICommand mnuFile1;
        private UICommand mnuEdit1;
        private UICommand mnuView1;
        private UICommand mnuTools1;
        private UICommand mnuHelp1;
        private UICommandBar uiMenuBar;
        private UICommand mnuFile2;
        private UICommand mnuEdit2;
        private UICommand mnuView2;
        private UICommand mnuHelp2;
        private UICommand mnuEditCut;
        private UICommand mnuEditCopy;
        private UICommand mnuEditPaste;
        private UICommand mnuEditDelete;
        private UICommand mnuEditAlignLefts;
        private UICommand mnuEditAlignCenters;
        private UICommand mnuEditAlignRights;
        private UICommand mnuEditAlignTops;
        private UICommand mnuEditAlignMiddles;
        private UICommand mnuEditAlignBottoms;
        private UICommand mnuViewToolbox;
        private UICommand mnuViewProperties;
        private UICommand Separator2;
        private UICommand Separator3;
        private UICommand Separator4;
        private UICommand Separator5;
        private UICommand mnuEditCut1;
        private UICommand mnuEditCopy1;
        private UICommand mnuEditPaste1;
        private UICommand mnuEditDelete1;
        private UICommand Separator6;
        private UICommand mnuViewToolbox1;
        private UICommand mnuViewProperties1;
        private UICommand Separator7;
        private UICommand Separator8;
        private UICommand Separator9;
        private UICommand mnuEditUndo1;
        private UICommand mnuEditRedo1;
        private UICommand Separator10;
        private UICommand mnuEditUndo;
        private UICommand mnuEditRedo;
        private Janus.Windows.UI.Dock.UIPanel uiPanelSolution;
        private Janus.Windows.UI.Dock.UIPanelInnerContainer uiPanelSolutionContainer;
        private Janus.Windows.UI.Dock.UIPanelManager uiPanelManager1;
        private Janus.Windows.UI.Dock.UIPanel uiPanelProperties;
        private Janus.Windows.UI.Dock.UIPanelInnerContainer uiPanelPropertiesContainer;
        private Janus.Windows.UI.Dock.UIPanel uiPanelOutput;
        private Janus.Windows.UI.Dock.UIPanelInnerContainer uiPanelOutputContainer;
        private UICommand mnuEditCut2;
        private UICommand mnuEditCopy2;
        private UICommand mnuEditPaste2;
        private UICommand mnuEditDelete2;
        private UICommand Separator1;
        private UICommand Separator12;
        private UICommandBar uiToolbar;
        private UICommand Separator13;
        private UICommand Separator14;
        private UICommand mnuEditCut3;
        private UICommand mnuEditCopy3;
        private UICommand mnuEditPaste3;
        private UICommand Separator17;
        private UICommand mnuViewToolbox2;
        private UICommand mnuBringToFront;
        private UICommand mnuCenterHorizontally;
        private UICommand mnuCenterVertically;
        private UICommand mnuHorizSpaceConcatenate;
        private UICommand mnuHorizSpaceDecrease;
        private UICommand mnuHorizSpaceIncrease;
        private UICommand mnuHorizSpaceMakeEqual;
        private UICommand mnuSendToBack;
        private UICommand mnuSizeToControl;
        private UICommand mnuSizeToControlHeight;
        private UICommand mnuSizeToControlWidth;
        private UICommand mnuTabOrder;
        private UICommand mnuVertSpaceConcatenate;
        private UICommand mnuVertSpaceDecrease;
        private UICommand mnuVertSpaceIncrease;
        private UICommand mnuEditAlignLefts2;
        private UICommand mnuEditAlignCenters2;
        private UICommand mnuEditAlignRights2;
        private UICommand Separator15;
        private UICommand mnuEditAlignTops2;
        private UICommand mnuEditAlignMiddles2;
        private UICommand mnuEditAlignBottoms2;
        private UICommand Separator16;
        private UICommand Separator19;
        private UICommand Separator20;
        private UICommand mnuVertSpaceMakeEqual;
        private UICommand Separator21;
        private UICommand Separator22;
        private UICommand Separator23;
        private UICommand mnuTabOrder1;
        private UICommand Separator24;
        /// <summary>
        /// Document tab control whose page titles pair Code and Design views, as
        /// CurrentDocumentsDesignIndex relies on; CustomInitialize hides its tab strip, so pages
        /// are switched through SelectedIndex rather than by the user clicking tabs.
        /// </summary>
        private MyTabControl tabControl2;
        private UICommand Separator25;
        private Janus.Windows.UI.Dock.UIPanel uiPanelExplorer;
        private Janus.Windows.UI.Dock.UIPanelInnerContainer uiPanelExplorerContainer;
        private QuickProperties PropertiesQuick1;
        private MyToolbox myToolboxParentLists;
        private MyToolbox myToolboxChildLists;
        private MyToolbox myToolboxExistingField;
        private UICommand Separator26;
        private UICommand mnuTabOrder2;
        private Janus.Windows.UI.Dock.UIPanelInnerContainer uiPanel0Container;
        /// <summary>
        /// Registered in CustomInitialize as the IToolboxService instance that the host surface
        /// manager hands out.
        /// </summary>
        private ToolboxLibrary.Toolbox toolbox3;
        private MyToolbox myToolboxCustom;
        private UICommand mnuViewMathFunctions;
        private Janus.Windows.UI.Dock.UIPanel uiPanelMathFunctions;
        private Janus.Windows.UI.Dock.UIPanelInnerContainer uiPanelMathContainer;
        /// <summary>
        /// Bound in the constructor to the first table of the math-function data set and switched
        /// to editable after the shared grid style is applied.
        /// </summary>
        internal Janus.Windows.GridEX.GridEX GridEX_Functions;
        internal System.Windows.Forms.Panel Panel1;
        internal UIButton UiBtnColors;
        internal UIButton UiBtnDelete;
        internal UIButton UiBtnNew;
        internal UIButton UiBtnEdit;
        private UICommand mnuViewMathFunctions2;
        private MyToolbox myToolboxNewFields;
        private Janus.Windows.UI.Dock.UIPanel uiPanel0;
        private Janus.Windows.UI.Dock.UIPanel uiPanel1;
        private Janus.Windows.UI.Dock.UIPanel uiPanel2;
        private Janus.Windows.UI.Dock.UIPanel uiPanelToolbox;
        private Janus.Windows.UI.Dock.UIPanelInnerContainer uiPanelInfoContainer;
        private UICommand Separator11;
        private UICommand mnuViewToolbar;
        private UICommand mnuSave2;
        private UICommand Separator31;
        private UICommand mnuEditCut4;
        private UICommand mnuEditCopy4;
        private UICommand mnuEditPaste4;
        private UICommand Separator32;
        private UICommand mnuViewToolbox3;
        private UICommand Separator33;
        private UICommand mnuViewProperties2;
        private UICommand Separator35;
        private UICommand mnuViewMathFunctions3;
        private UICommand mnuViewTable1;
        private UICommand mnuFile3;
        private UICommand mnuEdit3;
        private UICommand mnuView3;
        private UICommand mnuHelp3;
        private UICommand mnuSave;
        private UICommand mnuCut;
        private UICommand mnuCopy;
        private UICommand mnuPaste;
        private UICommand mnuSelectAll;
        private UICommand mnuSelectNone;
        private UICommand mnuUndoAll;
        private UICommand mnuClose;
        private UICommand mnuViewTabOrder;
        private UICommand mnuViewHelp;
        private UICommand mnuViewAbout;
        private UICommand mnuGeneralOptions;
        private UICommand mnuSave1;
        private UICommand mnuClose1;
        private UICommand Separator18;
        private UICommand mnuSelectAll1;
        private UICommand mnuSelectNone1;
        private UICommand mnuViewTabOrder1;
        private UICommand Separator29;
        private UICommand mnuGeneralOptions1;
        private UICommand mnuViewHelp1;
        private UICommand Separator30;
        private UICommand mnuViewAbout1;
        private UICommand mnuViewTable;
        private UICommand mnuViewField;
        private System.Windows.Forms.ImageList smallImageList;
        private System.Windows.Forms.Panel pnlPropertiesTop;
        private System.Windows.Forms.Panel pnlToolbaxes;
        private MyToolbox myToolboxCodeSnippets;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.Panel panel3;
        internal System.Windows.Forms.ComboBox cboControlsOnDesigner;
        private Janus.Windows.UI.Dock.UIPanel uiPanelCodeSnippets;
        private Janus.Windows.UI.Dock.UIPanelInnerContainer uiPanelCodeSnippetsContainer;
        private Janus.Windows.UI.Tab.UITab uiTab1;
        private Janus.Windows.UI.Tab.UITabPage uiTabFormOpen;
        private Janus.Windows.UI.Tab.UITabPage uiTabFormClose;
        private Janus.Windows.UI.Tab.UITabPage uiTabBeforeSave;
        private Janus.Windows.UI.Tab.UITabPage uiTabAfterSave;
        private Janus.Windows.UI.Tab.UITabPage uiTabBeforeDelete;
        private System.Windows.Forms.RichTextBox richTextBox1;
        private System.Windows.Forms.RichTextBox richTextBox2;
        private System.Windows.Forms.RichTextBox richTextBox3;
        private System.Windows.Forms.RichTextBox richTextBox4;
        private System.Windows.Forms.RichTextBox richTextBox5;
        private UICommand mnuViewCodeSnippets;
        private MyToolbox myToolboxSpecializedControls;
        private MyToolbox myToolboxContainerControls;
        private UICommand mnuViewTableCreate1;
        private UICommand mnuViewTableCreate;
        private UICommand mnuSaveAs1;
        private UICommand mnuSaveAs;
        private MyToolbox myToolboxGenericControls;
        private UICommand mnuViewBorder;
        private UICommand mnuViewBorder2;
        private UICommand mnuViewBorder1;
        private System.Windows.Forms.ToolStrip tsPropertiesQuick;
        private System.Windows.Forms.ToolStripButton tsProperties;
        private System.Windows.Forms.ToolStripButton tsPropertiesNet;
        private Janus.Windows.UI.Dock.UIPanelGroup uiPanelGroup1;
        private UICommand mnuToolExisitingField;
        private UICommand mnuToolNewField;
        private UICommand mnuToolContainers;
        private UICommand mnuToolLists;
        private UICommand mnuToolControls;
        private UICommand mnuToolButtons;
        private System.Windows.Forms.Panel pnlTabbedHostSurface;
        private System.Windows.Forms.ToolStrip toolStrip1;
        private System.Windows.Forms.ToolStripButton tsbEditAlignLefts;
        private System.Windows.Forms.ToolStripButton tsbEditAlignCenters;
        private System.Windows.Forms.ToolStripButton tsbEditAlignRights;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripButton tsbEditAlignTops;
        private System.Windows.Forms.ToolStripButton tsbEditAlignMiddles;
        private System.Windows.Forms.ToolStripButton tsbEditAlignBottoms;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
        private System.Windows.Forms.ToolStripButton tsbSizeToControlWidth;
        private System.Windows.Forms.ToolStripButton tsbSizeToControlHeight;
        private System.Windows.Forms.ToolStripButton tsbSizeToControl;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator3;
        private System.Windows.Forms.ToolStripButton tsbHorizSpaceMakeEqual;
        private System.Windows.Forms.ToolStripButton tsbHorizSpaceIncrease;
        private System.Windows.Forms.ToolStripButton tsbHorizSpaceDecrease;
        private System.Windows.Forms.ToolStripButton tsbHorizSpaceConcatenate;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator4;
        private System.Windows.Forms.ToolStripButton tsbVertSpaceMakeEqual;
        private System.Windows.Forms.ToolStripButton tsbVertSpaceIncrease;
        private System.Windows.Forms.ToolStripButton tsbVertSpaceDecrease;
        private System.Windows.Forms.ToolStripButton tsbVertSpaceConcatenate;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator5;
        private System.Windows.Forms.ToolStripButton tsbCenterVertically;
        private System.Windows.Forms.ToolStripButton tsbCenterHorizontally;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator6;
        private System.Windows.Forms.ToolStripButton tsbBringToFront;
        private System.Windows.Forms.ToolStripButton tsbSendToBack;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator7;
        private System.Windows.Forms.ToolStripButton tsbSendTabOrder;
        private UICommand mnuToolCascade;
        private MyToolbox myToolboxCascadeControls;
        private UICommandBar uiToolbox;
        private UICommand mnuToolNewField1;
        private UICommand mnuToolLists1;
        private UICommand mnuToolContainers1;
        private UICommand mnuToolControls1;
        private UICommand mnuToolButtons1;
        private UICommand mnuToolCascade2;
        private UICommand mnuToolExisitingField1;
        #endregion Designer Fields

		/// <summary>
		/// lAutoSave and lAutoClose only matter when no file exists, a form is given and an entity
		/// name is set; cForm is ignored whenever fileName points to an existing file.
		/// </summary>
		public DesignerShell(
            string fileName, 
            System.Windows.Forms.Form cForm,
            string enitytname,
            ActFramework HostFramework,
            CustomEntityDescriptor cEntitydescriptor,
            bool lAutoSave,
            bool lAutoClose
            )
		{
            // The order inside this block matters: preferences and caller values are stored before
            // InitializeComponent, controls exist before layouts and services touch them, and
            // documents are opened before the toolboxes and controls list are filled.
            try
            {

                //Define cursor before load to be overridden by the propertygrid's setting.
                Cursor.Current = Cursors.WaitCursor;


                // The preferences root is a fixed subfolder of the user's Personal folder; its
                // AppDataFolder is where the saved panel layout file is looked for further down.
                DesignerPreferences = new PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\\\" + "Gallanex Impact V5" + "\\\\" + "Gallanex.UI.Designer" + "\\");

                //7.6.0 Save the ACTFramework for future and relay
                this.HostFramework = HostFramework;

                // Stored before InitializeComponent so every later step, including
                // CustomInitialize and the open or create calls, sees the caller's descriptor and
                // framework.
                this.EntityDescriptor = cEntitydescriptor;

                //remembers the original incoming entity name.
                this.Entityname = enitytname;

                //
                // Required for Windows Form Designer support
                //

                InitializeComponent();
                
                // AllowEdit is set after the shared default style is applied, so this grid ends up
                // editable whatever that style sets.
                Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle( GridEX_Functions );
                GridEX_Functions.AllowEdit = InheritableBoolean.True;

                #region new designer layouts

                //better display for Math functions, but allows for user to turn this off to be like everything 
                // else in V5
                try{

                    // When this marker file exists in the user's folder, the saved layout is
                    // skipped and the panels keep the arrangement built by InitializeComponent.
                    System.String path1 =  Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\\\" + "Gallanex Impact V5" + "\\\\SafeMode.txt";
                    if (! System.IO.File.Exists( path1 ) ){    

                        // A saved layout is applied only when its file exists; the caption colour,
                        // the 30-pixel caption height, the toolbox image and its text are set
                        // after the load, so these values override whatever the layout file
                        // stored.
                        if( System.IO.File.Exists( DesignerPreferences.AppDataFolder + "PanelLayouts.v5.xml"  )){
                            Gallanex.Common.GridEx.PanelFunctions.PanelLoadLayouts( DesignerPreferences.AppDataFolder + "PanelLayouts.v5.xml", uiPanelManager1 );

                            //fix the colors from load above
                            uiPanelToolbox.ActiveCaptionFormatStyle.ForeColor = Color.Black;
                            uiPanelProperties.ActiveCaptionFormatStyle.ForeColor = Color.Black;

                            uiPanelToolbox.CaptionHeight = 30;
                            uiPanelProperties.CaptionHeight = 30;

                            uiPanelToolbox.ImageKey = "tb_textbox.png";
                            uiPanelToolbox.Text =  "Existing fields - toolbox"; //fix text on panel


                        }
                    }
                }
                catch(Exception oerr){
                    //dont worry about this... just save to disk later.
                }
                #endregion


                //Math Functions from xml file - just like layouts
                sDSMathFunctionsNameandPath = Computer.JustPath(fileName) + "\\MathFunctions.xml";

                // load custom list
                oDSMathFunctions = DesignerPreferences.GetMathFunctionsDataSet( sDSMathFunctionsNameandPath );
                // Only the first table of the math-function data set is used; its DefaultView is
                // sorted by ORDERID ascending before the table is bound, so the grid can list rows
                // in that order, for example ORDERID 3, 1, 2 listed as 1, 2, 3.
                DataTable oDT = new DataTable();
                oDT = (DataTable) oDSMathFunctions.Tables[0];
                oDT.DefaultView.Sort = "ORDERID ASC";
                GridEX_Functions.DataSource = oDT;
            
                #region Designer DesignerPreferences Maximized

                try
                {
                    // Bounds are restored only when an X value was saved; all keys are the form's
                    // Name followed by .X, .Y, .Width, .Height or .Maximized.
                    if (DesignerPreferences.GetValue( this.Name.ToString() + ".X") != string.Empty)
                    {
                        // A maximized flag takes precedence over saved bounds, and the test is an
                        // exact match on TRUE, so any other text falls through to the saved
                        // position.
                        if (DesignerPreferences.GetValue(this.Name.ToString() + ".Maximized") == "TRUE" )
                        {
                            WindowState = FormWindowState.Maximized;
                        }
                        else
                        {
                            int i1 = int.Parse(DesignerPreferences.GetValue(this.Name.ToString() + ".X").ToString());
                            int i2 = int.Parse(DesignerPreferences.GetValue(this.Name.ToString() + ".Y").ToString());
                            // Bounds apply only when both X and Y are above zero: X=100, Y=50,
                            // Width=800, Height=600 gives DesktopBounds (100, 50, 800, 600), while
                            // a saved X of 0 keeps the default position. A missing or non-numeric
                            // value makes int.Parse throw, and the empty catch keeps the default
                            // window.
                            if (i1 > 0 & i2 > 0)
                            {
                                int x = int.Parse(DesignerPreferences.GetValue(this.Name.ToString() + ".X").ToString());
                                int y = int.Parse(DesignerPreferences.GetValue(this.Name.ToString() + ".Y").ToString());
                                int width = int.Parse(DesignerPreferences.GetValue(this.Name.ToString() + ".Width").ToString());
                                int height = int.Parse(DesignerPreferences.GetValue(this.Name.ToString() + ".Height").ToString());

                                this.DesktopBounds = new  Rectangle(x, y, width, height);
                            }
                        }
                    }
                }
                catch (Exception) { }

                #endregion Designer DesignerPreferences Maximized

				//Initialize the application
				CustomInitialize();

                //save for later.
                try
                {
                    if (fileName != null) defaultPath = fileName.Substring(0, fileName.LastIndexOf("\\"));
                }
                catch (Exception){}

				//Initialize the form/control designer or the onscreen designer
                if (System.IO.File.Exists(fileName))
                {
                    // File.Exists returns false for a null or empty path, so only an existing file
                    // is opened here; every other case falls to one of the creation paths below.
                    FileOpen(fileName, this.HostFramework, Entityname, EntityDescriptor);
                }
				else{

                    // no file and custom fields/screen - need round/trip - V4.10
                    if (cForm != null){

                        //7.6.0
                        if (Entityname != null)
                        {
                            // Only this entity path receives lAutoSave and lAutoClose; the
                            // information box is shown after FileCreateFromEntity returns, so it
                            // appears only when that call did not throw.
                            this.FileCreateFromEntity(cForm, fileName, this.HostFramework, Entityname, this.EntityDescriptor, lAutoSave, lAutoClose);
                            MessageBox.Show("A default data-entry form was created. You can edit it using the 'Design' button on the next window.", "Impact Designer", MessageBoxButtons.OK, MessageBoxIcon.Information);
                        }
                        else
                        {
                            // With a form but no entity name, the form itself is the source and
                            // the null Entityname is passed along.
                            this.FileCreateFromForm(cForm, fileName, this.HostFramework, Entityname, EntityDescriptor);
                        }
                    }
                    else{
					    //Initialize a new form on the designer
					    FileCreate(); //alias for new form call
                    }
				}

                //7.6.1
                if (Entityname != null)
                {
                    // The existing-field toolbox is filled from the entity only when an entity
                    // name is known; every toolbox below is always filled and receives Entityname
                    // even when it is null.
                    myToolboxExistingField.ToolboxType = ToolboxType.ACTAvailableFieldToolTypes;
                    myToolboxExistingField.AddToolboxItemsACTFields(HostFramework, Entityname);
                }
                myToolboxNewFields.ToolboxType = ToolboxType.ACTNewFieldToolTypes;
                myToolboxNewFields.AddToolboxItems(HostFramework, Entityname);

                //custom controls on this form 
                myToolboxChildLists.ToolboxType = ToolboxType.windowsFormsCustomTypes;
                // Each toolbox has its ToolboxType set immediately before its fill call, the same
                // pairing used for all toolboxes in this sequence.
                myToolboxChildLists.AddToolboxItemsCustomControls(HostFramework, Entityname);

                //custom ACT controls
                myToolboxParentLists.ToolboxType = ToolboxType.ACTCustomToolTypes;
                myToolboxParentLists.AddToolboxItems(HostFramework, Entityname);

                myToolboxContainerControls.ToolboxType = ToolboxType.windowsFormsContainerTypes;
                myToolboxContainerControls.AddToolboxItems(HostFramework, Entityname);

                myToolboxCascadeControls.ToolboxType = ToolboxType.windowsFormsCascadeTypes;
                myToolboxCascadeControls.AddToolboxItems(HostFramework, Entityname);

                myToolboxGenericControls.ToolboxType = ToolboxType.GenericControls;
                myToolboxGenericControls.AddToolboxItems(HostFramework, Entityname);

                myToolboxSpecializedControls.ToolboxType = ToolboxType.SpecializedControls;
                myToolboxSpecializedControls.AddToolboxItems(HostFramework, Entityname);

                myToolboxCodeSnippets.ToolboxType = ToolboxType.CodeSnippets;
                myToolboxCodeSnippets.AddToolboxItems(HostFramework, Entityname);
                
               
                // Failures while filling the controls list are logged under their own tag and do
                // not abort construction, unlike errors anywhere else in the constructor, which
                // are rethrown.
                try
                {
                    PopulatecboControlsOnDesigner();
                }
                catch(Exception oerrX)
                {
                    LogError(oerrX, "DesignerShell:PopulatecboControlsOnDesigner");
                }

                // Runs last, after every toolbox has been filled, so the existing-field toolbox is
                // the one in front and focused when the window opens.
                myToolboxExistingField.BringToFront();
                myToolboxExistingField.Focus();

            }
			catch(Exception oerr){
                // Any exception in construction is logged and rethrown, so callers never receive a
                // partly initialised shell.
                LogError(oerr, "DesignerShell:new");
                throw;
			}
		}
		
        //7.6.1
        public string Entityname
        {
            get { return _EntityName; }
            set { _EntityName = value; }
        }
        public string WorkgroupPath
        {
            // Evaluated on each read through HostFramework, so it needs the framework passed to
            // the constructor to be non-null.
            get { return this.HostFramework.SupplementalFileManager.Workgroup.Path; }
        }

		#region Helper Methods

        //wrapper for my toolbox call
        public void RemoveToolboxItem(string ToolboxName)
        {
            // Only the existing-field toolbox loses the item; every other toolbox keeps its
            // entries.
            this.myToolboxExistingField.RemoveToolboxItem(ToolboxName);
        }
        //forward to a public method for other parts of the Designer to call
        public void RefreshToolbox()
        {
              // Refreshes only the existing-field toolbox, the same one filled from the entity
              // during construction.
              myToolboxExistingField.RefreshToolboxItemsACTFields();

        }

		/// <summary>
        /// get the current designers tab page index
		/// </summary>
        private int CurrentDocumentsDesignIndex
        {
            // Finds the tab holding the design view of the current document: the selected index
            // when the current view is Design, otherwise the index of the tab named after the code
            // tab, or -1 when no tab matches.
            get {
                string strDoc = string.Empty;
                string strDesignDoc =  string.Empty;
                int index = 0;

                if (CurrentDocumentView == "Design") return tabControl2.SelectedIndex;

                strDoc = tabControl2.TabPages[tabControl2.SelectedIndex].Text.Trim();
                // Every occurrence of Code is replaced, so a selected tab titled Order Code looks
                // for a tab titled exactly Order Design; if that tab sits at index 0, 0 is
                // returned.
                strDesignDoc = strDoc.Replace("Code", "Design");

                foreach (TabPage tabPage in tabControl2.TabPages)
                {
                    // The match is exact and case-sensitive against each tab's untrimmed text,
                    // while the searched title was trimmed.
                    if (tabPage.Text == strDesignDoc) return index;
                    index++;
                }

                return -1;
            }
        }//private int CurrentDocumentsDesignIndex

        /// <summary>
        /// perform custom initialize
        /// </summary>
        private void CustomInitialize()
        {
            // this is where you add all the services that you need
            // in the HostSurfaceManager and they will become available
            // throughout the application
            _hostSurfaceManager = new Gallanex.UI.Designer.Host.HostSurfaceManager();

            // Runs only after InitializeComponent in the constructor, because the toolbox,
            // solution explorer, output window, property grid, command manager, toolbar and
            // quick-properties panel registered here are the instances that call creates. Services
            // are keyed by the type given first, so consumers must ask for DesignerOptionService
            // rather than the concrete option class.
            MyDesignerOptionService oMyDesignerOptionService =  new MyDesignerOptionService();
            _hostSurfaceManager.AddService(typeof(DesignerOptionService), oMyDesignerOptionService );

            // Both serialization services take the manager itself as a constructor argument, which
            // is why the manager is created at the top of this method before any service is built.
            CodeDomComponentSerializationService oCDSS = new CodeDomComponentSerializationService(_hostSurfaceManager);
            _hostSurfaceManager.AddService(typeof(ComponentSerializationService), oCDSS);

            // add the designer serialization service
            _hostSurfaceManager.AddService(typeof(IDesignerSerializationService), new DesignerSerializationService(_hostSurfaceManager));

			// add the toolbox service
			_hostSurfaceManager.AddService(typeof(System.Drawing.Design.IToolboxService), toolbox3);

			//add the solution explorer
			_hostSurfaceManager.AddService(typeof(ToolWindows.SolutionExplorer), solutionExplorer1);
			
			//add the output window
			_hostSurfaceManager.AddService(typeof(ToolWindows.OutputWindow), OutputWindow);

			//add the property explorer
			_hostSurfaceManager.AddService(typeof(System.Windows.Forms.PropertyGrid), propertyGrid1);

            //add the command manager
            _hostSurfaceManager.AddService(typeof(UICommandManager), uiCommandManager1);

            //add the toolbar
            _hostSurfaceManager.AddService(typeof(ToolStrip), toolStrip1);
            // The quick-properties panel is registered and its IsDirty event hooked; the
            // subscriptions below, including Closing, are added on every call, so running this
            // method twice would invoke each handler twice.
            _hostSurfaceManager.AddService(typeof(QuickProperties), PropertiesQuick1);
            
            //add events            
            PropertiesQuick1.IsDirty += new System.ComponentModel.PropertyChangedEventHandler(quickProperties1_IsDirty);

            // subscribe to the property value changed event of the property grid
			propertyGrid1.PropertyValueChanged += new PropertyValueChangedEventHandler(propertyGrid1_PropertyValueChanged);

            //subscribe to the selection changed event of the mdi tab control
            tabControl2.SelectedIndexChanged += new EventHandler(tabControl2_SelectedIndexChanged);

            // hide the tabs on the tab control - 
            tabControl2.ShowTabs = false;

            // subscribe to the Closing Event
            Closing += new System.ComponentModel.CancelEventHandler(Form_Closing);

        }//private void CustomInitialize()
        #endregion Helper Methods
    }//public class DesignerShell : System.Windows.Forms.Form
}//namespace Gallanex.UI.Designer
