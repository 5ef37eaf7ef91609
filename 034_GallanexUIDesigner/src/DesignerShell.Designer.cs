using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data;

namespace Gallanex.UI.Designer
{
    public partial class DesignerShell : System.Windows.Forms.Form
    {
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            Janus.Windows.GridEX.GridEXLayout GridEX_Functions_DesignTimeLayout = new Janus.Windows.GridEX.GridEXLayout();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DesignerShell));
            this.StatusBar = new System.Windows.Forms.StatusBar();
            this.propertyGrid1 = new System.Windows.Forms.PropertyGrid();
            this.BottomRebar1 = new Janus.Windows.UI.CommandBars.UIRebar();
            this.uiCommandManager1 = new Janus.Windows.UI.CommandBars.UICommandManager(this.components);
            this.uiMenuBar = new Janus.Windows.UI.CommandBars.UICommandBar();
            this.mnuFile3 = new Janus.Windows.UI.CommandBars.UICommand("mnuFile");
            this.mnuEdit3 = new Janus.Windows.UI.CommandBars.UICommand("mnuEdit");
            this.mnuView3 = new Janus.Windows.UI.CommandBars.UICommand("mnuView");
            this.mnuHelp3 = new Janus.Windows.UI.CommandBars.UICommand("mnuHelp");
            this.uiToolbar = new Janus.Windows.UI.CommandBars.UICommandBar();
            this.mnuSave2 = new Janus.Windows.UI.CommandBars.UICommand("mnuSave");
            this.Separator31 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuEditCut4 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditCut");
            this.mnuEditCopy4 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditCopy");
            this.mnuEditPaste4 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditPaste");
            this.Separator32 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuViewToolbox3 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewToolbox");
            this.mnuViewProperties2 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewProperties");
            this.Separator33 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuViewTable1 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewTable");
            this.mnuViewTableCreate1 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewTableCreate");
            this.mnuViewMathFunctions3 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewMathFunctions");
            this.Separator35 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuViewBorder2 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewBorder");
            this.uiToolbox = new Janus.Windows.UI.CommandBars.UICommandBar();
            this.mnuToolExisitingField1 = new Janus.Windows.UI.CommandBars.UICommand("mnuToolExisitingField");
            this.mnuToolNewField1 = new Janus.Windows.UI.CommandBars.UICommand("mnuToolNewField");
            this.mnuToolLists1 = new Janus.Windows.UI.CommandBars.UICommand("mnuToolLists");
            this.mnuToolContainers1 = new Janus.Windows.UI.CommandBars.UICommand("mnuToolContainers");
            this.mnuToolControls1 = new Janus.Windows.UI.CommandBars.UICommand("mnuToolControls");
            this.mnuToolButtons1 = new Janus.Windows.UI.CommandBars.UICommand("mnuToolButtons");
            this.mnuToolCascade2 = new Janus.Windows.UI.CommandBars.UICommand("mnuToolCascade");
            this.mnuSave = new Janus.Windows.UI.CommandBars.UICommand("mnuSave");
            this.mnuSaveAs = new Janus.Windows.UI.CommandBars.UICommand("mnuSaveAs");
            this.mnuCut = new Janus.Windows.UI.CommandBars.UICommand("mnuCut");
            this.mnuCopy = new Janus.Windows.UI.CommandBars.UICommand("mnuCopy");
            this.mnuPaste = new Janus.Windows.UI.CommandBars.UICommand("mnuPaste");
            this.mnuSelectAll = new Janus.Windows.UI.CommandBars.UICommand("mnuSelectAll");
            this.mnuSelectNone = new Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone");
            this.mnuUndoAll = new Janus.Windows.UI.CommandBars.UICommand("mnuUndoAll");
            this.mnuEditAlignLefts = new Janus.Windows.UI.CommandBars.UICommand("mnuEditAlignLefts");
            this.mnuEditAlignCenters = new Janus.Windows.UI.CommandBars.UICommand("mnuEditAlignCenters");
            this.mnuEditAlignRights = new Janus.Windows.UI.CommandBars.UICommand("mnuEditAlignRights");
            this.mnuEditAlignTops = new Janus.Windows.UI.CommandBars.UICommand("mnuEditAlignTops");
            this.mnuEditAlignMiddles = new Janus.Windows.UI.CommandBars.UICommand("mnuEditAlignMiddles");
            this.mnuEditAlignBottoms = new Janus.Windows.UI.CommandBars.UICommand("mnuEditAlignBottoms");
            this.mnuSizeToControlWidth = new Janus.Windows.UI.CommandBars.UICommand("mnuSizeToControlWidth");
            this.mnuSizeToControlHeight = new Janus.Windows.UI.CommandBars.UICommand("mnuSizeToControlHeight");
            this.mnuSizeToControl = new Janus.Windows.UI.CommandBars.UICommand("mnuSizeToControl");
            this.mnuHorizSpaceMakeEqual = new Janus.Windows.UI.CommandBars.UICommand("mnuHorizSpaceMakeEqual");
            this.mnuHorizSpaceIncrease = new Janus.Windows.UI.CommandBars.UICommand("mnuHorizSpaceIncrease");
            this.mnuHorizSpaceDecrease = new Janus.Windows.UI.CommandBars.UICommand("mnuHorizSpaceDecrease");
            this.mnuHorizSpaceConcatenate = new Janus.Windows.UI.CommandBars.UICommand("mnuHorizSpaceConcatenate");
            this.mnuVertSpaceMakeEqual = new Janus.Windows.UI.CommandBars.UICommand("mnuVertSpaceMakeEqual");
            this.mnuVertSpaceIncrease = new Janus.Windows.UI.CommandBars.UICommand("mnuVertSpaceIncrease");
            this.mnuVertSpaceDecrease = new Janus.Windows.UI.CommandBars.UICommand("mnuVertSpaceDecrease");
            this.mnuVertSpaceConcatenate = new Janus.Windows.UI.CommandBars.UICommand("mnuVertSpaceConcatenate");
            this.mnuCenterVertically = new Janus.Windows.UI.CommandBars.UICommand("mnuCenterVertically");
            this.mnuCenterHorizontally = new Janus.Windows.UI.CommandBars.UICommand("mnuCenterHorizontally");
            this.mnuBringToFront = new Janus.Windows.UI.CommandBars.UICommand("mnuBringToFront");
            this.mnuSendToBack = new Janus.Windows.UI.CommandBars.UICommand("mnuSendToBack");
            this.mnuTabOrder = new Janus.Windows.UI.CommandBars.UICommand("mnuTabOrder");
            this.mnuClose = new Janus.Windows.UI.CommandBars.UICommand("mnuClose");
            this.mnuViewToolbox = new Janus.Windows.UI.CommandBars.UICommand("mnuViewToolbox");
            this.mnuViewProperties = new Janus.Windows.UI.CommandBars.UICommand("mnuViewProperties");
            this.mnuViewMathFunctions = new Janus.Windows.UI.CommandBars.UICommand("mnuViewMathFunctions");
            this.mnuViewTabOrder = new Janus.Windows.UI.CommandBars.UICommand("mnuViewTabOrder");
            this.mnuViewHelp = new Janus.Windows.UI.CommandBars.UICommand("mnuViewHelp");
            this.mnuViewAbout = new Janus.Windows.UI.CommandBars.UICommand("mnuViewAbout");
            this.mnuEditUndo = new Janus.Windows.UI.CommandBars.UICommand("mnuEditUndo");
            this.mnuEditRedo = new Janus.Windows.UI.CommandBars.UICommand("mnuEditRedo");
            this.mnuEditCut = new Janus.Windows.UI.CommandBars.UICommand("mnuEditCut");
            this.mnuEditCopy = new Janus.Windows.UI.CommandBars.UICommand("mnuEditCopy");
            this.mnuEditPaste = new Janus.Windows.UI.CommandBars.UICommand("mnuEditPaste");
            this.mnuEditDelete = new Janus.Windows.UI.CommandBars.UICommand("mnuEditDelete");
            this.mnuGeneralOptions = new Janus.Windows.UI.CommandBars.UICommand("mnuGeneralOptions");
            this.mnuFile = new Janus.Windows.UI.CommandBars.UICommand("mnuFile");
            this.mnuSave1 = new Janus.Windows.UI.CommandBars.UICommand("mnuSave");
            this.mnuSaveAs1 = new Janus.Windows.UI.CommandBars.UICommand("mnuSaveAs");
            this.Separator4 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuClose1 = new Janus.Windows.UI.CommandBars.UICommand("mnuClose");
            this.mnuEdit = new Janus.Windows.UI.CommandBars.UICommand("mnuEdit");
            this.mnuEditUndo1 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditUndo");
            this.mnuEditRedo1 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditRedo");
            this.Separator18 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuEditCut1 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditCut");
            this.mnuEditCopy1 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditCopy");
            this.mnuEditPaste1 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditPaste");
            this.mnuEditDelete1 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditDelete");
            this.Separator6 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuSelectAll1 = new Janus.Windows.UI.CommandBars.UICommand("mnuSelectAll");
            this.mnuSelectNone1 = new Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone");
            this.mnuView = new Janus.Windows.UI.CommandBars.UICommand("mnuView");
            this.mnuViewToolbox1 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewToolbox");
            this.mnuViewProperties1 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewProperties");
            this.mnuViewBorder1 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewBorder");
            this.mnuViewTabOrder1 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewTabOrder");
            this.Separator29 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuGeneralOptions1 = new Janus.Windows.UI.CommandBars.UICommand("mnuGeneralOptions");
            this.mnuHelp = new Janus.Windows.UI.CommandBars.UICommand("mnuHelp");
            this.mnuViewHelp1 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewHelp");
            this.Separator30 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuViewAbout1 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewAbout");
            this.mnuViewTable = new Janus.Windows.UI.CommandBars.UICommand("mnuViewTable");
            this.mnuViewField = new Janus.Windows.UI.CommandBars.UICommand("mnuViewField");
            this.mnuViewToolbar = new Janus.Windows.UI.CommandBars.UICommand("mnuViewToolbar");
            this.mnuViewCodeSnippets = new Janus.Windows.UI.CommandBars.UICommand("mnuViewCodeSnippets");
            this.mnuViewTableCreate = new Janus.Windows.UI.CommandBars.UICommand("mnuViewTableCreate");
            this.mnuViewBorder = new Janus.Windows.UI.CommandBars.UICommand("mnuViewBorder");
            this.mnuToolExisitingField = new Janus.Windows.UI.CommandBars.UICommand("mnuToolExisitingField");
            this.mnuToolNewField = new Janus.Windows.UI.CommandBars.UICommand("mnuToolNewField");
            this.mnuToolContainers = new Janus.Windows.UI.CommandBars.UICommand("mnuToolContainers");
            this.mnuToolLists = new Janus.Windows.UI.CommandBars.UICommand("mnuToolLists");
            this.mnuToolControls = new Janus.Windows.UI.CommandBars.UICommand("mnuToolControls");
            this.mnuToolButtons = new Janus.Windows.UI.CommandBars.UICommand("mnuToolButtons");
            this.mnuToolCascade = new Janus.Windows.UI.CommandBars.UICommand("mnuToolCascade");
            this.smallImageList = new System.Windows.Forms.ImageList(this.components);
            this.LeftRebar1 = new Janus.Windows.UI.CommandBars.UIRebar();
            this.RightRebar1 = new Janus.Windows.UI.CommandBars.UIRebar();
            this.TopRebar1 = new Janus.Windows.UI.CommandBars.UIRebar();
            this.GridEX_Functions = new Janus.Windows.GridEX.GridEX();
            this.Separator13 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.Separator14 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuEditCut3 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditCut");
            this.mnuEditCopy3 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditCopy");
            this.mnuEditPaste3 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditPaste");
            this.Separator17 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuViewToolbox2 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewToolbox");
            this.Separator24 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuViewMathFunctions2 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewMathFunctions");
            this.Separator11 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuEditAlignLefts2 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditAlignLefts");
            this.mnuEditAlignCenters2 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditAlignCenters");
            this.mnuEditAlignRights2 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditAlignRights");
            this.Separator15 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuEditAlignTops2 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditAlignTops");
            this.mnuEditAlignMiddles2 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditAlignMiddles");
            this.mnuEditAlignBottoms2 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditAlignBottoms");
            this.Separator16 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.Separator19 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.Separator20 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.Separator21 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.Separator22 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.Separator23 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuTabOrder1 = new Janus.Windows.UI.CommandBars.UICommand("mnuTabOrder");
            this.mnuFile2 = new Janus.Windows.UI.CommandBars.UICommand("mnuFile");
            this.mnuEdit2 = new Janus.Windows.UI.CommandBars.UICommand("mnuEdit");
            this.mnuView2 = new Janus.Windows.UI.CommandBars.UICommand("mnuView");
            this.mnuHelp2 = new Janus.Windows.UI.CommandBars.UICommand("mnuHelp");
            this.Separator2 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.Separator3 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.Separator5 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.Separator10 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.Separator9 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.Separator25 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.Separator7 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.Separator26 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuTabOrder2 = new Janus.Windows.UI.CommandBars.UICommand("mnuTabOrder");
            this.Separator8 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuEditCut2 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditCut");
            this.mnuEditCopy2 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditCopy");
            this.mnuEditPaste2 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditPaste");
            this.mnuEditDelete2 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditDelete");
            this.Separator1 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.Separator12 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuFile1 = new Janus.Windows.UI.CommandBars.UICommand("mnuFile");
            this.mnuEdit1 = new Janus.Windows.UI.CommandBars.UICommand("mnuEdit");
            this.mnuView1 = new Janus.Windows.UI.CommandBars.UICommand("mnuView");
            this.mnuTools1 = new Janus.Windows.UI.CommandBars.UICommand("mnuTools");
            this.mnuHelp1 = new Janus.Windows.UI.CommandBars.UICommand("mnuHelp");
            this.uiPanelManager1 = new Janus.Windows.UI.Dock.UIPanelManager(this.components);
            this.uiPanelGroup1 = new Janus.Windows.UI.Dock.UIPanelGroup();
            this.uiPanelToolbox = new Janus.Windows.UI.Dock.UIPanel();
            this.uiPanelInfoContainer = new Janus.Windows.UI.Dock.UIPanelInnerContainer();
            this.pnlToolbaxes = new System.Windows.Forms.Panel();
            this.panel2 = new System.Windows.Forms.Panel();
            this.myToolboxCascadeControls = new MyToolbox();
            this.myToolboxGenericControls = new MyToolbox();
            this.myToolboxContainerControls = new MyToolbox();
            this.myToolboxSpecializedControls = new MyToolbox();
            this.myToolboxExistingField = new MyToolbox();
            this.myToolboxCodeSnippets = new MyToolbox();
            this.myToolboxParentLists = new MyToolbox();
            this.myToolboxChildLists = new MyToolbox();
            this.myToolboxNewFields = new MyToolbox();
            this.uiPanelProperties = new Janus.Windows.UI.Dock.UIPanel();
            this.uiPanelPropertiesContainer = new Janus.Windows.UI.Dock.UIPanelInnerContainer();
            this.panel3 = new System.Windows.Forms.Panel();
            this.PropertiesQuick1 = new QuickProperties();
            this.pnlPropertiesTop = new System.Windows.Forms.Panel();
            this.tsPropertiesQuick = new System.Windows.Forms.ToolStrip();
            this.tsProperties = new System.Windows.Forms.ToolStripButton();
            this.tsPropertiesNet = new System.Windows.Forms.ToolStripButton();
            this.cboControlsOnDesigner = new System.Windows.Forms.ComboBox();
            this.uiPanelOutput = new Janus.Windows.UI.Dock.UIPanel();
            this.uiPanelOutputContainer = new Janus.Windows.UI.Dock.UIPanelInnerContainer();
            this.OutputWindow = new ToolWindows.OutputWindow();
            this.uiPanelSolution = new Janus.Windows.UI.Dock.UIPanel();
            this.uiPanelSolutionContainer = new Janus.Windows.UI.Dock.UIPanelInnerContainer();
            this.solutionExplorer1 = new ToolWindows.SolutionExplorer();
            this.uiPanelExplorer = new Janus.Windows.UI.Dock.UIPanel();
            this.uiPanelExplorerContainer = new Janus.Windows.UI.Dock.UIPanelInnerContainer();
            this.uiPanelMathFunctions = new Janus.Windows.UI.Dock.UIPanel();
            this.uiPanelMathContainer = new Janus.Windows.UI.Dock.UIPanelInnerContainer();
            this.Panel1 = new System.Windows.Forms.Panel();
            this.UiBtnColors = new Janus.Windows.EditControls.UIButton();
            this.UiBtnDelete = new Janus.Windows.EditControls.UIButton();
            this.UiBtnNew = new Janus.Windows.EditControls.UIButton();
            this.UiBtnEdit = new Janus.Windows.EditControls.UIButton();
            this.uiPanelCodeSnippets = new Janus.Windows.UI.Dock.UIPanel();
            this.uiPanelCodeSnippetsContainer = new Janus.Windows.UI.Dock.UIPanelInnerContainer();
            this.uiTab1 = new Janus.Windows.UI.Tab.UITab();
            this.uiTabFormOpen = new Janus.Windows.UI.Tab.UITabPage();
            this.richTextBox1 = new System.Windows.Forms.RichTextBox();
            this.uiTabFormClose = new Janus.Windows.UI.Tab.UITabPage();
            this.richTextBox2 = new System.Windows.Forms.RichTextBox();
            this.uiTabBeforeSave = new Janus.Windows.UI.Tab.UITabPage();
            this.richTextBox3 = new System.Windows.Forms.RichTextBox();
            this.uiTabAfterSave = new Janus.Windows.UI.Tab.UITabPage();
            this.richTextBox4 = new System.Windows.Forms.RichTextBox();
            this.uiTabBeforeDelete = new Janus.Windows.UI.Tab.UITabPage();
            this.richTextBox5 = new System.Windows.Forms.RichTextBox();
            this.tabControl2 = new MyTabControl();
            this.uiPanel0Container = new Janus.Windows.UI.Dock.UIPanelInnerContainer();
            this.toolbox3 = new ToolboxLibrary.Toolbox();
            this.myToolboxCustom = new MyToolbox();
            this.uiPanel0 = new Janus.Windows.UI.Dock.UIPanel();
            this.uiPanel1 = new Janus.Windows.UI.Dock.UIPanel();
            this.uiPanel2 = new Janus.Windows.UI.Dock.UIPanel();
            this.pnlTabbedHostSurface = new System.Windows.Forms.Panel();
            this.toolStrip1 = new System.Windows.Forms.ToolStrip();
            this.tsbEditAlignLefts = new System.Windows.Forms.ToolStripButton();
            this.tsbEditAlignCenters = new System.Windows.Forms.ToolStripButton();
            this.tsbEditAlignRights = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.tsbEditAlignTops = new System.Windows.Forms.ToolStripButton();
            this.tsbEditAlignMiddles = new System.Windows.Forms.ToolStripButton();
            this.tsbEditAlignBottoms = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.tsbSizeToControlWidth = new System.Windows.Forms.ToolStripButton();
            this.tsbSizeToControlHeight = new System.Windows.Forms.ToolStripButton();
            this.tsbSizeToControl = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
            this.tsbHorizSpaceMakeEqual = new System.Windows.Forms.ToolStripButton();
            this.tsbHorizSpaceIncrease = new System.Windows.Forms.ToolStripButton();
            this.tsbHorizSpaceDecrease = new System.Windows.Forms.ToolStripButton();
            this.tsbHorizSpaceConcatenate = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator4 = new System.Windows.Forms.ToolStripSeparator();
            this.tsbVertSpaceMakeEqual = new System.Windows.Forms.ToolStripButton();
            this.tsbVertSpaceIncrease = new System.Windows.Forms.ToolStripButton();
            this.tsbVertSpaceDecrease = new System.Windows.Forms.ToolStripButton();
            this.tsbVertSpaceConcatenate = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator5 = new System.Windows.Forms.ToolStripSeparator();
            this.tsbCenterVertically = new System.Windows.Forms.ToolStripButton();
            this.tsbCenterHorizontally = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator6 = new System.Windows.Forms.ToolStripSeparator();
            this.tsbBringToFront = new System.Windows.Forms.ToolStripButton();
            this.tsbSendToBack = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator7 = new System.Windows.Forms.ToolStripSeparator();
            this.tsbSendTabOrder = new System.Windows.Forms.ToolStripButton();
            ((System.ComponentModel.ISupportInitialize)(this.BottomRebar1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiCommandManager1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiMenuBar)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiToolbar)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiToolbox)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.LeftRebar1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.RightRebar1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TopRebar1)).BeginInit();
            this.TopRebar1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.GridEX_Functions)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelManager1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelGroup1)).BeginInit();
            this.uiPanelGroup1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelToolbox)).BeginInit();
            this.uiPanelToolbox.SuspendLayout();
            this.uiPanelInfoContainer.SuspendLayout();
            this.pnlToolbaxes.SuspendLayout();
            this.panel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelProperties)).BeginInit();
            this.uiPanelProperties.SuspendLayout();
            this.uiPanelPropertiesContainer.SuspendLayout();
            this.panel3.SuspendLayout();
            this.pnlPropertiesTop.SuspendLayout();
            this.tsPropertiesQuick.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelOutput)).BeginInit();
            this.uiPanelOutput.SuspendLayout();
            this.uiPanelOutputContainer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelSolution)).BeginInit();
            this.uiPanelSolution.SuspendLayout();
            this.uiPanelSolutionContainer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelExplorer)).BeginInit();
            this.uiPanelExplorer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelMathFunctions)).BeginInit();
            this.uiPanelMathFunctions.SuspendLayout();
            this.uiPanelMathContainer.SuspendLayout();
            this.Panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelCodeSnippets)).BeginInit();
            this.uiPanelCodeSnippets.SuspendLayout();
            this.uiPanelCodeSnippetsContainer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.uiTab1)).BeginInit();
            this.uiTab1.SuspendLayout();
            this.uiTabFormOpen.SuspendLayout();
            this.uiTabFormClose.SuspendLayout();
            this.uiTabBeforeSave.SuspendLayout();
            this.uiTabAfterSave.SuspendLayout();
            this.uiTabBeforeDelete.SuspendLayout();
            this.uiPanel0Container.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanel0)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanel2)).BeginInit();
            this.pnlTabbedHostSurface.SuspendLayout();
            this.toolStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // StatusBar
            // 
            this.StatusBar.Location = new System.Drawing.Point(0, 450);
            this.StatusBar.Name = "StatusBar";
            this.StatusBar.Size = new System.Drawing.Size(825, 22);
            this.StatusBar.TabIndex = 1;
            this.StatusBar.Text = "Ready";
            // 
            // propertyGrid1
            // 
            this.propertyGrid1.Location = new System.Drawing.Point(3, 29);
            this.propertyGrid1.Name = "propertyGrid1";
            this.propertyGrid1.PropertySort = System.Windows.Forms.PropertySort.Alphabetical;
            this.propertyGrid1.SelectedObject = this.BottomRebar1;
            this.propertyGrid1.Size = new System.Drawing.Size(223, 259);
            this.propertyGrid1.TabIndex = 0;
            this.propertyGrid1.ToolbarVisible = false;
            this.propertyGrid1.SelectedGridItemChanged += new System.Windows.Forms.SelectedGridItemChangedEventHandler(this.propertyGrid1_SelectedGridItemChanged);
            this.propertyGrid1.SelectedObjectsChanged += new System.EventHandler(this.propertyGrid1_SelectedObjectsChanged);
            // 
            // BottomRebar1
            // 
            this.BottomRebar1.CommandManager = this.uiCommandManager1;
            this.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.BottomRebar1.Location = new System.Drawing.Point(0, 363);
            this.BottomRebar1.Name = "BottomRebar1";
            this.BottomRebar1.Size = new System.Drawing.Size(703, 0);
            // 
            // uiCommandManager1
            // 
            this.uiCommandManager1.BottomRebar = this.BottomRebar1;
            this.uiCommandManager1.CommandBars.AddRange(new Janus.Windows.UI.CommandBars.UICommandBar[] {
            this.uiMenuBar,
            this.uiToolbar,
            this.uiToolbox});
            this.uiCommandManager1.Commands.AddRange(new Janus.Windows.UI.CommandBars.UICommand[] {
            this.mnuSave,
            this.mnuSaveAs,
            this.mnuCut,
            this.mnuCopy,
            this.mnuPaste,
            this.mnuSelectAll,
            this.mnuSelectNone,
            this.mnuUndoAll,
            this.mnuEditAlignLefts,
            this.mnuEditAlignCenters,
            this.mnuEditAlignRights,
            this.mnuEditAlignTops,
            this.mnuEditAlignMiddles,
            this.mnuEditAlignBottoms,
            this.mnuSizeToControlWidth,
            this.mnuSizeToControlHeight,
            this.mnuSizeToControl,
            this.mnuHorizSpaceMakeEqual,
            this.mnuHorizSpaceIncrease,
            this.mnuHorizSpaceDecrease,
            this.mnuHorizSpaceConcatenate,
            this.mnuVertSpaceMakeEqual,
            this.mnuVertSpaceIncrease,
            this.mnuVertSpaceDecrease,
            this.mnuVertSpaceConcatenate,
            this.mnuCenterVertically,
            this.mnuCenterHorizontally,
            this.mnuBringToFront,
            this.mnuSendToBack,
            this.mnuTabOrder,
            this.mnuClose,
            this.mnuViewToolbox,
            this.mnuViewProperties,
            this.mnuViewMathFunctions,
            this.mnuViewTabOrder,
            this.mnuViewHelp,
            this.mnuViewAbout,
            this.mnuEditUndo,
            this.mnuEditRedo,
            this.mnuEditCut,
            this.mnuEditCopy,
            this.mnuEditPaste,
            this.mnuEditDelete,
            this.mnuGeneralOptions,
            this.mnuFile,
            this.mnuEdit,
            this.mnuView,
            this.mnuHelp,
            this.mnuViewTable,
            this.mnuViewField,
            this.mnuViewToolbar,
            this.mnuViewCodeSnippets,
            this.mnuViewTableCreate,
            this.mnuViewBorder,
            this.mnuToolExisitingField,
            this.mnuToolNewField,
            this.mnuToolContainers,
            this.mnuToolLists,
            this.mnuToolControls,
            this.mnuToolButtons,
            this.mnuToolCascade});
            this.uiCommandManager1.ContainerControl = this;
            this.uiCommandManager1.EditContextMenu.Key = "";
            this.uiCommandManager1.Id = new System.Guid("f0b25207-4d7a-423f-b50d-ab0a5c82fd45");
            this.uiCommandManager1.ImageList = this.smallImageList;
            this.uiCommandManager1.LeftRebar = this.LeftRebar1;
            this.uiCommandManager1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.System;
            this.uiCommandManager1.RightRebar = this.RightRebar1;
            this.uiCommandManager1.TopRebar = this.TopRebar1;
            this.uiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007;
            // 
            // uiMenuBar
            // 
            this.uiMenuBar.CommandBarType = Janus.Windows.UI.CommandBars.CommandBarType.MenuBar;
            this.uiMenuBar.CommandManager = this.uiCommandManager1;
            this.uiMenuBar.Commands.AddRange(new Janus.Windows.UI.CommandBars.UICommand[] {
            this.mnuFile3,
            this.mnuEdit3,
            this.mnuView3,
            this.mnuHelp3});
            this.uiMenuBar.FormatStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(244)))), ((int)(((byte)(244)))), ((int)(((byte)(244)))));
            this.uiMenuBar.FormatStyle.Font = new System.Drawing.Font("Microsoft Sans Serif", 11.25F, System.Drawing.FontStyle.Bold);
            this.uiMenuBar.Key = "uiMenuBar";
            this.uiMenuBar.Location = new System.Drawing.Point(0, 0);
            this.uiMenuBar.LockCommandBar = Janus.Windows.UI.InheritableBoolean.True;
            this.uiMenuBar.Name = "uiMenuBar";
            this.uiMenuBar.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Blue;
            this.uiMenuBar.RowIndex = 0;
            this.uiMenuBar.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.False;
            this.uiMenuBar.Size = new System.Drawing.Size(1164, 22);
            this.uiMenuBar.Text = "CommandBar1";
            this.uiMenuBar.UseThemes = Janus.Windows.UI.InheritableBoolean.False;
            this.uiMenuBar.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003;
            this.uiMenuBar.CommandClick += new Janus.Windows.UI.CommandBars.CommandEventHandler(this.uiMenuBar_CommandClick);
            // 
            // mnuFile3
            // 
            this.mnuFile3.Key = "mnuFile";
            this.mnuFile3.Name = "mnuFile3";
            // 
            // mnuEdit3
            // 
            this.mnuEdit3.Key = "mnuEdit";
            this.mnuEdit3.Name = "mnuEdit3";
            // 
            // mnuView3
            // 
            this.mnuView3.Key = "mnuView";
            this.mnuView3.Name = "mnuView3";
            // 
            // mnuHelp3
            // 
            this.mnuHelp3.Key = "mnuHelp";
            this.mnuHelp3.Name = "mnuHelp3";
            // 
            // uiToolbar
            // 
            this.uiToolbar.AllowClose = Janus.Windows.UI.InheritableBoolean.False;
            this.uiToolbar.AllowCustomize = Janus.Windows.UI.InheritableBoolean.False;
            this.uiToolbar.AllowMerge = Janus.Windows.UI.InheritableBoolean.False;
            this.uiToolbar.CommandManager = this.uiCommandManager1;
            this.uiToolbar.Commands.AddRange(new Janus.Windows.UI.CommandBars.UICommand[] {
            this.mnuSave2,
            this.Separator31,
            this.mnuEditCut4,
            this.mnuEditCopy4,
            this.mnuEditPaste4,
            this.Separator32,
            this.mnuViewToolbox3,
            this.mnuViewProperties2,
            this.Separator33,
            this.mnuViewTable1,
            this.mnuViewTableCreate1,
            this.mnuViewMathFunctions3,
            this.Separator35,
            this.mnuViewBorder2});
            this.uiToolbar.FullRow = true;
            this.uiToolbar.Key = "uiToolbar";
            this.uiToolbar.Location = new System.Drawing.Point(0, 22);
            this.uiToolbar.LockCommandBar = Janus.Windows.UI.InheritableBoolean.True;
            this.uiToolbar.Name = "uiToolbar";
            this.uiToolbar.RowIndex = 1;
            this.uiToolbar.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.False;
            this.uiToolbar.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.False;
            this.uiToolbar.Size = new System.Drawing.Size(1164, 28);
            this.uiToolbar.Text = "Toolkit Toolbar";
            this.uiToolbar.UseThemes = Janus.Windows.UI.InheritableBoolean.True;
            this.uiToolbar.CommandClick += new Janus.Windows.UI.CommandBars.CommandEventHandler(this.uiToolbar_CommandClick_1);
            // 
            // mnuSave2
            // 
            this.mnuSave2.Key = "mnuSave";
            this.mnuSave2.Name = "mnuSave2";
            // 
            // Separator31
            // 
            this.Separator31.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator31.Key = "Separator";
            this.Separator31.Name = "Separator31";
            // 
            // mnuEditCut4
            // 
            this.mnuEditCut4.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuEditCut4.Key = "mnuEditCut";
            this.mnuEditCut4.Name = "mnuEditCut4";
            // 
            // mnuEditCopy4
            // 
            this.mnuEditCopy4.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuEditCopy4.Key = "mnuEditCopy";
            this.mnuEditCopy4.Name = "mnuEditCopy4";
            // 
            // mnuEditPaste4
            // 
            this.mnuEditPaste4.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuEditPaste4.Key = "mnuEditPaste";
            this.mnuEditPaste4.Name = "mnuEditPaste4";
            // 
            // Separator32
            // 
            this.Separator32.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator32.Key = "Separator";
            this.Separator32.Name = "Separator32";
            // 
            // mnuViewToolbox3
            // 
            this.mnuViewToolbox3.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuViewToolbox3.Key = "mnuViewToolbox";
            this.mnuViewToolbox3.Name = "mnuViewToolbox3";
            // 
            // mnuViewProperties2
            // 
            this.mnuViewProperties2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuViewProperties2.Key = "mnuViewProperties";
            this.mnuViewProperties2.Name = "mnuViewProperties2";
            // 
            // Separator33
            // 
            this.Separator33.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator33.Key = "Separator";
            this.Separator33.Name = "Separator33";
            // 
            // mnuViewTable1
            // 
            this.mnuViewTable1.Key = "mnuViewTable";
            this.mnuViewTable1.Name = "mnuViewTable1";
            // 
            // mnuViewTableCreate1
            // 
            this.mnuViewTableCreate1.Key = "mnuViewTableCreate";
            this.mnuViewTableCreate1.Name = "mnuViewTableCreate1";
            // 
            // mnuViewMathFunctions3
            // 
            this.mnuViewMathFunctions3.Key = "mnuViewMathFunctions";
            this.mnuViewMathFunctions3.Name = "mnuViewMathFunctions3";
            this.mnuViewMathFunctions3.Text = "Math";
            // 
            // Separator35
            // 
            this.Separator35.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator35.Key = "Separator";
            this.Separator35.Name = "Separator35";
            // 
            // mnuViewBorder2
            // 
            this.mnuViewBorder2.Key = "mnuViewBorder";
            this.mnuViewBorder2.Name = "mnuViewBorder2";
            // 
            // uiToolbox
            // 
            this.uiToolbox.AllowClose = Janus.Windows.UI.InheritableBoolean.False;
            this.uiToolbox.AllowCustomize = Janus.Windows.UI.InheritableBoolean.False;
            this.uiToolbox.AllowMerge = Janus.Windows.UI.InheritableBoolean.False;
            this.uiToolbox.CommandManager = this.uiCommandManager1;
            this.uiToolbox.Commands.AddRange(new Janus.Windows.UI.CommandBars.UICommand[] {
            this.mnuToolExisitingField1,
            this.mnuToolNewField1,
            this.mnuToolLists1,
            this.mnuToolContainers1,
            this.mnuToolControls1,
            this.mnuToolButtons1,
            this.mnuToolCascade2});
            this.uiToolbox.Key = "uiToolbox";
            this.uiToolbox.Location = new System.Drawing.Point(0, 50);
            this.uiToolbox.LockCommandBar = Janus.Windows.UI.InheritableBoolean.True;
            this.uiToolbox.Name = "uiToolbox";
            this.uiToolbox.RowIndex = 2;
            this.uiToolbox.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.False;
            this.uiToolbox.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.False;
            this.uiToolbox.Size = new System.Drawing.Size(971, 28);
            this.uiToolbox.Text = "Toolboxes";
            this.uiToolbox.CommandClick += new Janus.Windows.UI.CommandBars.CommandEventHandler(this.uiToolbar_CommandClick_1);
            // 
            // mnuToolExisitingField1
            // 
            this.mnuToolExisitingField1.Checked = Janus.Windows.UI.InheritableBoolean.True;
            this.mnuToolExisitingField1.Key = "mnuToolExisitingField";
            this.mnuToolExisitingField1.Name = "mnuToolExisitingField1";
            // 
            // mnuToolNewField1
            // 
            this.mnuToolNewField1.Key = "mnuToolNewField";
            this.mnuToolNewField1.Name = "mnuToolNewField1";
            // 
            // mnuToolLists1
            // 
            this.mnuToolLists1.Key = "mnuToolLists";
            this.mnuToolLists1.Name = "mnuToolLists1";
            this.mnuToolLists1.Text = "Parent-Child Lists";
            // 
            // mnuToolContainers1
            // 
            this.mnuToolContainers1.Key = "mnuToolContainers";
            this.mnuToolContainers1.Name = "mnuToolContainers1";
            this.mnuToolContainers1.Text = "Panels and Container";
            // 
            // mnuToolControls1
            // 
            this.mnuToolControls1.Key = "mnuToolControls";
            this.mnuToolControls1.Name = "mnuToolControls1";
            // 
            // mnuToolButtons1
            // 
            this.mnuToolButtons1.Key = "mnuToolButtons";
            this.mnuToolButtons1.Name = "mnuToolButtons1";
            // 
            // mnuToolCascade2
            // 
            this.mnuToolCascade2.Key = "mnuToolCascade";
            this.mnuToolCascade2.Name = "mnuToolCascade2";
            // 
            // mnuSave
            // 
            this.mnuSave.ImageKey = "Save.png";
            this.mnuSave.Key = "mnuSave";
            this.mnuSave.Name = "mnuSave";
            this.mnuSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS;
            this.mnuSave.Text = "Save";
            this.mnuSave.ToolTipText = "Save Changes";
            // 
            // mnuSaveAs
            // 
            this.mnuSaveAs.Key = "mnuSaveAs";
            this.mnuSaveAs.Name = "mnuSaveAs";
            this.mnuSaveAs.Text = "Save As...";
            // 
            // mnuCut
            // 
            this.mnuCut.ImageKey = "Cut.bmp";
            this.mnuCut.Key = "mnuCut";
            this.mnuCut.Name = "mnuCut";
            this.mnuCut.Shortcut = System.Windows.Forms.Shortcut.CtrlX;
            this.mnuCut.Text = "Cut";
            this.mnuCut.ToolTipText = "Cut";
            // 
            // mnuCopy
            // 
            this.mnuCopy.ImageKey = "Copy.bmp";
            this.mnuCopy.Key = "mnuCopy";
            this.mnuCopy.Name = "mnuCopy";
            this.mnuCopy.Shortcut = System.Windows.Forms.Shortcut.CtrlC;
            this.mnuCopy.Text = "Copy";
            this.mnuCopy.ToolTipText = "Copy";
            // 
            // mnuPaste
            // 
            this.mnuPaste.ImageKey = "Paste.bmp";
            this.mnuPaste.Key = "mnuPaste";
            this.mnuPaste.Name = "mnuPaste";
            this.mnuPaste.Shortcut = System.Windows.Forms.Shortcut.CtrlV;
            this.mnuPaste.Text = "Paste";
            this.mnuPaste.ToolTipText = "Paste";
            // 
            // mnuSelectAll
            // 
            this.mnuSelectAll.Key = "mnuSelectAll";
            this.mnuSelectAll.Name = "mnuSelectAll";
            this.mnuSelectAll.Shortcut = System.Windows.Forms.Shortcut.CtrlA;
            this.mnuSelectAll.Text = "Select All";
            // 
            // mnuSelectNone
            // 
            this.mnuSelectNone.Key = "mnuSelectNone";
            this.mnuSelectNone.Name = "mnuSelectNone";
            this.mnuSelectNone.Shortcut = System.Windows.Forms.Shortcut.CtrlD;
            this.mnuSelectNone.Text = "Select None";
            // 
            // mnuUndoAll
            // 
            this.mnuUndoAll.Key = "mnuUndoAll";
            this.mnuUndoAll.Name = "mnuUndoAll";
            this.mnuUndoAll.Text = "Undo All Changes";
            // 
            // mnuEditAlignLefts
            // 
            this.mnuEditAlignLefts.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuEditAlignLefts.ImageKey = "Align_Left.png";
            this.mnuEditAlignLefts.Key = "mnuEditAlignLefts";
            this.mnuEditAlignLefts.Name = "mnuEditAlignLefts";
            this.mnuEditAlignLefts.Text = "Left";
            this.mnuEditAlignLefts.ToolTipText = "Align Lefts";
            // 
            // mnuEditAlignCenters
            // 
            this.mnuEditAlignCenters.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuEditAlignCenters.ImageKey = "Align_Centers.png";
            this.mnuEditAlignCenters.Key = "mnuEditAlignCenters";
            this.mnuEditAlignCenters.Name = "mnuEditAlignCenters";
            this.mnuEditAlignCenters.Text = "Center";
            this.mnuEditAlignCenters.ToolTipText = "Align Centers";
            // 
            // mnuEditAlignRights
            // 
            this.mnuEditAlignRights.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuEditAlignRights.ImageKey = "Align_Right.png";
            this.mnuEditAlignRights.Key = "mnuEditAlignRights";
            this.mnuEditAlignRights.Name = "mnuEditAlignRights";
            this.mnuEditAlignRights.Text = "Right";
            this.mnuEditAlignRights.ToolTipText = "Align Rights";
            // 
            // mnuEditAlignTops
            // 
            this.mnuEditAlignTops.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuEditAlignTops.ImageKey = "Align_top.png";
            this.mnuEditAlignTops.Key = "mnuEditAlignTops";
            this.mnuEditAlignTops.Name = "mnuEditAlignTops";
            this.mnuEditAlignTops.Text = "Top";
            this.mnuEditAlignTops.ToolTipText = "Align Tops";
            // 
            // mnuEditAlignMiddles
            // 
            this.mnuEditAlignMiddles.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuEditAlignMiddles.ImageKey = "Align_Middles.png";
            this.mnuEditAlignMiddles.Key = "mnuEditAlignMiddles";
            this.mnuEditAlignMiddles.Name = "mnuEditAlignMiddles";
            this.mnuEditAlignMiddles.Text = "Middle";
            this.mnuEditAlignMiddles.ToolTipText = "Align Middles";
            // 
            // mnuEditAlignBottoms
            // 
            this.mnuEditAlignBottoms.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuEditAlignBottoms.ImageKey = "Align_bottom.png";
            this.mnuEditAlignBottoms.Key = "mnuEditAlignBottoms";
            this.mnuEditAlignBottoms.Name = "mnuEditAlignBottoms";
            this.mnuEditAlignBottoms.Text = "Bottom";
            this.mnuEditAlignBottoms.ToolTipText = "Align Bottoms";
            // 
            // mnuSizeToControlWidth
            // 
            this.mnuSizeToControlWidth.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuSizeToControlWidth.ImageKey = "ctl_MakeSameWidth.png";
            this.mnuSizeToControlWidth.Key = "mnuSizeToControlWidth";
            this.mnuSizeToControlWidth.Name = "mnuSizeToControlWidth";
            this.mnuSizeToControlWidth.Text = "Make Same Width";
            this.mnuSizeToControlWidth.ToolTipText = "Make Same Width";
            // 
            // mnuSizeToControlHeight
            // 
            this.mnuSizeToControlHeight.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuSizeToControlHeight.ImageKey = "ctl_MakeSameHeight.png";
            this.mnuSizeToControlHeight.Key = "mnuSizeToControlHeight";
            this.mnuSizeToControlHeight.Name = "mnuSizeToControlHeight";
            this.mnuSizeToControlHeight.Text = "Make Same Height";
            this.mnuSizeToControlHeight.ToolTipText = "Make Same Height";
            // 
            // mnuSizeToControl
            // 
            this.mnuSizeToControl.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuSizeToControl.ImageKey = "ctl_MakeSameSize.png";
            this.mnuSizeToControl.Key = "mnuSizeToControl";
            this.mnuSizeToControl.Name = "mnuSizeToControl";
            this.mnuSizeToControl.Text = "Make Same Size";
            this.mnuSizeToControl.ToolTipText = "Make Same Size";
            // 
            // mnuHorizSpaceMakeEqual
            // 
            this.mnuHorizSpaceMakeEqual.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuHorizSpaceMakeEqual.ImageKey = "ctl_MakeHorizSpaceEqual.png";
            this.mnuHorizSpaceMakeEqual.Key = "mnuHorizSpaceMakeEqual";
            this.mnuHorizSpaceMakeEqual.Name = "mnuHorizSpaceMakeEqual";
            this.mnuHorizSpaceMakeEqual.Text = "Make Horizontal Space Equal";
            this.mnuHorizSpaceMakeEqual.ToolTipText = "Make Horizontal Space Equal";
            // 
            // mnuHorizSpaceIncrease
            // 
            this.mnuHorizSpaceIncrease.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuHorizSpaceIncrease.ImageKey = "ctl_IncreaseHorizSpace.png";
            this.mnuHorizSpaceIncrease.Key = "mnuHorizSpaceIncrease";
            this.mnuHorizSpaceIncrease.Name = "mnuHorizSpaceIncrease";
            this.mnuHorizSpaceIncrease.Text = "Increase Horizontal Space";
            this.mnuHorizSpaceIncrease.ToolTipText = "Increase Horizontal Space";
            // 
            // mnuHorizSpaceDecrease
            // 
            this.mnuHorizSpaceDecrease.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuHorizSpaceDecrease.ImageKey = "ctl_DecreaseHorizSpace.png";
            this.mnuHorizSpaceDecrease.Key = "mnuHorizSpaceDecrease";
            this.mnuHorizSpaceDecrease.Name = "mnuHorizSpaceDecrease";
            this.mnuHorizSpaceDecrease.Text = "Decrease Horizontal Space";
            this.mnuHorizSpaceDecrease.ToolTipText = "Decrease Horizontal Space";
            // 
            // mnuHorizSpaceConcatenate
            // 
            this.mnuHorizSpaceConcatenate.Key = "mnuHorizSpaceConcatenate";

            this.mnuHorizSpaceConcatenate.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuHorizSpaceConcatenate.Name = "mnuHorizSpaceConcatenate";
            this.mnuHorizSpaceConcatenate.Text = "Remove Horizontal Space";
            this.mnuHorizSpaceConcatenate.ToolTipText = "Remove Horizontal Space"; 
            this.mnuHorizSpaceConcatenate.ImageKey = "ctl_RemoveHorizSpace.png";
  
            // 
            // mnuVertSpaceMakeEqual
            // 
            this.mnuVertSpaceMakeEqual.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuVertSpaceMakeEqual.ImageKey = "ctl_MakeSpaceEqual.png";
            this.mnuVertSpaceMakeEqual.Key = "mnuVertSpaceMakeEqual";
            this.mnuVertSpaceMakeEqual.Name = "mnuVertSpaceMakeEqual";
            this.mnuVertSpaceMakeEqual.Text = "Make Vertical Space Equal";

            // 
            // mnuVertSpaceIncrease
            // 
            this.mnuVertSpaceIncrease.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuVertSpaceIncrease.ImageKey = "ctl_IncreaseVertSpace.png";
            this.mnuVertSpaceIncrease.Key = "mnuVertSpaceIncrease";
            this.mnuVertSpaceIncrease.Name = "mnuVertSpaceIncrease";
            this.mnuVertSpaceIncrease.Text = "Increase Vertical Spacing";
            this.mnuVertSpaceIncrease.ToolTipText = "Increase Vertical Spacing";
            // 
            // mnuVertSpaceDecrease
            // 
            this.mnuVertSpaceDecrease.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuVertSpaceDecrease.ImageKey = "ctl_DecreaseVertSpace.png";
            this.mnuVertSpaceDecrease.Key = "mnuVertSpaceDecrease";
            this.mnuVertSpaceDecrease.Name = "mnuVertSpaceDecrease";
            this.mnuVertSpaceDecrease.Text = "Decrease Vertical Spacing";
            this.mnuVertSpaceDecrease.ToolTipText = "Decrease Vertical Spacing";
            // 
            // mnuVertSpaceConcatenate
            // 
            this.mnuVertSpaceConcatenate.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuVertSpaceConcatenate.ImageKey = "ctl_RemoveVertSpace.png";
            this.mnuVertSpaceConcatenate.Key = "mnuVertSpaceConcatenate";
            this.mnuVertSpaceConcatenate.Name = "mnuVertSpaceConcatenate";
            this.mnuVertSpaceConcatenate.Text = "Remove Vertical Spacing";
            this.mnuVertSpaceConcatenate.ToolTipText = "Remove Vertical Spacing";
            // 
            // mnuCenterVertically
            // 
            this.mnuCenterVertically.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuCenterVertically.ImageKey = "ctl_CenterVert.png";
            this.mnuCenterVertically.Key = "mnuCenterVertically";
            this.mnuCenterVertically.Name = "mnuCenterVertically";
            this.mnuCenterVertically.Text = "Center Vertically";
            this.mnuCenterVertically.ToolTipText = "Center Vertically";
            // 
            // mnuCenterHorizontally
            // 
            this.mnuCenterHorizontally.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuCenterHorizontally.ImageKey = "ctl_CenterHoriz.png";
            this.mnuCenterHorizontally.Key = "mnuCenterHorizontally";
            this.mnuCenterHorizontally.Name = "mnuCenterHorizontally";
            this.mnuCenterHorizontally.Text = "Center Horizontally";
            this.mnuCenterHorizontally.ToolTipText = "Center Horizontally";
            // 
            // mnuBringToFront
            // 
            this.mnuBringToFront.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuBringToFront.ImageKey = "ctl_BringToFront.bmp";
            this.mnuBringToFront.Key = "mnuBringToFront";
            this.mnuBringToFront.Name = "mnuBringToFront";
            this.mnuBringToFront.Text = "Bring To Front";
            this.mnuBringToFront.ToolTipText = "Bring To Front";
            // 
            // mnuSendToBack
            // 
            this.mnuSendToBack.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuSendToBack.ImageKey = "ctl_SendToBack.bmp";
            this.mnuSendToBack.Key = "mnuSendToBack";
            this.mnuSendToBack.Name = "mnuSendToBack";
            this.mnuSendToBack.Text = "Send To Back";
            this.mnuSendToBack.ToolTipText = "Send to Back";
            // 
            // mnuTabOrder
            // 
            this.mnuTabOrder.ImageKey = "TabOrder.bmp";
            this.mnuTabOrder.Key = "mnuTabOrder";
            this.mnuTabOrder.Name = "mnuTabOrder";
            this.mnuTabOrder.Text = "Tab Order";
            this.mnuTabOrder.ToolTipText = "Show Tab Order";
            // 
            // mnuClose
            // 
            this.mnuClose.Key = "mnuClose";
            this.mnuClose.Name = "mnuClose";
            this.mnuClose.Text = "Close";
            this.mnuClose.ToolTipText = "Close Designer";
            // 
            // mnuViewToolbox
            // 
            this.mnuViewToolbox.ImageKey = "Toolbox.bmp";
            this.mnuViewToolbox.Key = "mnuViewToolbox";
            this.mnuViewToolbox.Name = "mnuViewToolbox";
            this.mnuViewToolbox.Shortcut = System.Windows.Forms.Shortcut.CtrlT;
            this.mnuViewToolbox.Text = "Toolbox";
            this.mnuViewToolbox.ToolTipText = "View Toolbox";
            // 
            // mnuViewProperties
            // 
            this.mnuViewProperties.ImageKey = "panel_Priorities.bmp";
            this.mnuViewProperties.Key = "mnuViewProperties";
            this.mnuViewProperties.Name = "mnuViewProperties";
            this.mnuViewProperties.Shortcut = System.Windows.Forms.Shortcut.F4;
            this.mnuViewProperties.Text = "Properties";
            this.mnuViewProperties.ToolTipText = "View Properties";
            // 
            // mnuViewMathFunctions
            // 
            this.mnuViewMathFunctions.ImageKey = "Math.bmp";
            this.mnuViewMathFunctions.Key = "mnuViewMathFunctions";
            this.mnuViewMathFunctions.Name = "mnuViewMathFunctions";
            this.mnuViewMathFunctions.Text = "Math Functions";
            // 
            // mnuViewTabOrder
            // 
            this.mnuViewTabOrder.ImageKey = "TabOrder.bmp";
            this.mnuViewTabOrder.Key = "mnuViewTabOrder";
            this.mnuViewTabOrder.Name = "mnuViewTabOrder";
            this.mnuViewTabOrder.Text = "Tab Order";
            // 
            // mnuViewHelp
            // 
            this.mnuViewHelp.ImageKey = "Help.bmp";
            this.mnuViewHelp.Key = "mnuViewHelp";
            this.mnuViewHelp.Name = "mnuViewHelp";
            this.mnuViewHelp.Text = "Help";
            // 
            // mnuViewAbout
            // 
            this.mnuViewAbout.ImageKey = "About.bmp";
            this.mnuViewAbout.Key = "mnuViewAbout";
            this.mnuViewAbout.Name = "mnuViewAbout";
            this.mnuViewAbout.Text = "About";
            // 
            // mnuEditUndo
            // 
            this.mnuEditUndo.Key = "mnuEditUndo";
            this.mnuEditUndo.Name = "mnuEditUndo";
            this.mnuEditUndo.Shortcut = System.Windows.Forms.Shortcut.CtrlZ;
            this.mnuEditUndo.Text = "Undo";
            this.mnuEditUndo.ToolTipText = "Undo last change";
            // 
            // mnuEditRedo
            // 
            this.mnuEditRedo.Key = "mnuEditRedo";
            this.mnuEditRedo.Name = "mnuEditRedo";
            this.mnuEditRedo.Shortcut = System.Windows.Forms.Shortcut.CtrlY;
            this.mnuEditRedo.Text = "Redo";
            this.mnuEditRedo.ToolTipText = "Redo last change";
            // 
            // mnuEditCut
            // 
            this.mnuEditCut.ImageKey = "Cut.bmp";
            this.mnuEditCut.Key = "mnuEditCut";
            this.mnuEditCut.Name = "mnuEditCut";
            this.mnuEditCut.Shortcut = System.Windows.Forms.Shortcut.CtrlX;
            this.mnuEditCut.Text = "Cut";
            this.mnuEditCut.ToolTipText = "Cut";
            // 
            // mnuEditCopy
            // 
            this.mnuEditCopy.ImageKey = "Copy.bmp";
            this.mnuEditCopy.Key = "mnuEditCopy";
            this.mnuEditCopy.Name = "mnuEditCopy";
            this.mnuEditCopy.Shortcut = System.Windows.Forms.Shortcut.CtrlC;
            this.mnuEditCopy.Text = "Copy";
            this.mnuEditCopy.ToolTipText = "Copy";
            // 
            // mnuEditPaste
            // 
            this.mnuEditPaste.ImageKey = "Paste.bmp";
            this.mnuEditPaste.Key = "mnuEditPaste";
            this.mnuEditPaste.Name = "mnuEditPaste";
            this.mnuEditPaste.Shortcut = System.Windows.Forms.Shortcut.CtrlV;
            this.mnuEditPaste.Text = "Paste";
            this.mnuEditPaste.ToolTipText = "Paste";
            // 
            // mnuEditDelete
            // 
            this.mnuEditDelete.Key = "mnuEditDelete";
            this.mnuEditDelete.Name = "mnuEditDelete";
            this.mnuEditDelete.Shortcut = System.Windows.Forms.Shortcut.Del;
            this.mnuEditDelete.Text = "Delete";
            this.mnuEditDelete.ToolTipText = "Delete selected objects";
            // 
            // mnuGeneralOptions
            // 
            this.mnuGeneralOptions.ImageKey = "General.bmp";
            this.mnuGeneralOptions.Key = "mnuGeneralOptions";
            this.mnuGeneralOptions.Name = "mnuGeneralOptions";
            this.mnuGeneralOptions.Text = "Options";
            // 
            // mnuFile
            // 
            this.mnuFile.Commands.AddRange(new Janus.Windows.UI.CommandBars.UICommand[] {
            this.mnuSave1,
            this.mnuSaveAs1,
            this.Separator4,
            this.mnuClose1});
            this.mnuFile.Key = "mnuFile";
            this.mnuFile.Name = "mnuFile";
            this.mnuFile.Text = "File";
            // 
            // mnuSave1
            // 
            this.mnuSave1.Key = "mnuSave";
            this.mnuSave1.Name = "mnuSave1";
            // 
            // mnuSaveAs1
            // 
            this.mnuSaveAs1.Key = "mnuSaveAs";
            this.mnuSaveAs1.Name = "mnuSaveAs1";
            // 
            // Separator4
            // 
            this.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator4.Key = "Separator";
            this.Separator4.Name = "Separator4";
            // 
            // mnuClose1
            // 
            this.mnuClose1.Key = "mnuClose";
            this.mnuClose1.Name = "mnuClose1";
            this.mnuClose1.Text = "Exit";
            // 
            // mnuEdit
            // 
            this.mnuEdit.Commands.AddRange(new Janus.Windows.UI.CommandBars.UICommand[] {
            this.mnuEditUndo1,
            this.mnuEditRedo1,
            this.Separator18,
            this.mnuEditCut1,
            this.mnuEditCopy1,
            this.mnuEditPaste1,
            this.mnuEditDelete1,
            this.Separator6,
            this.mnuSelectAll1,
            this.mnuSelectNone1});
            this.mnuEdit.Key = "mnuEdit";
            this.mnuEdit.Name = "mnuEdit";
            this.mnuEdit.Text = "Edit";
            // 
            // mnuEditUndo1
            // 
            this.mnuEditUndo1.Key = "mnuEditUndo";
            this.mnuEditUndo1.Name = "mnuEditUndo1";
            // 
            // mnuEditRedo1
            // 
            this.mnuEditRedo1.Key = "mnuEditRedo";
            this.mnuEditRedo1.Name = "mnuEditRedo1";
            // 
            // Separator18
            // 
            this.Separator18.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator18.Key = "Separator";
            this.Separator18.Name = "Separator18";
            // 
            // mnuEditCut1
            // 
            this.mnuEditCut1.Key = "mnuEditCut";
            this.mnuEditCut1.Name = "mnuEditCut1";
            // 
            // mnuEditCopy1
            // 
            this.mnuEditCopy1.Key = "mnuEditCopy";
            this.mnuEditCopy1.Name = "mnuEditCopy1";
            //  
            // mnuEditPaste1
            // 
            this.mnuEditPaste1.Key = "mnuEditPaste";
            this.mnuEditPaste1.Name = "mnuEditPaste1";
            // 
            // mnuEditDelete1
            // 
            this.mnuEditDelete1.Key = "mnuEditDelete";
            this.mnuEditDelete1.Name = "mnuEditDelete1";
            // 
            // Separator6
            // 
            this.Separator6.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator6.Key = "Separator";
            this.Separator6.Name = "Separator6";
            // 
            // mnuSelectAll1
            // 
            this.mnuSelectAll1.Key = "mnuSelectAll";
            this.mnuSelectAll1.Name = "mnuSelectAll1";
            // 
            // mnuSelectNone1
            // 
            this.mnuSelectNone1.Key = "mnuSelectNone";
            this.mnuSelectNone1.Name = "mnuSelectNone1";
            // 
            // mnuView
            // 
            this.mnuView.Commands.AddRange(new Janus.Windows.UI.CommandBars.UICommand[] {
            this.mnuViewToolbox1,
            this.mnuViewProperties1,
            this.mnuViewBorder1,
            this.mnuViewTabOrder1,
            this.Separator29,
            this.mnuGeneralOptions1});
            this.mnuView.Key = "mnuView";
            this.mnuView.Name = "mnuView";
            this.mnuView.Text = "View";
            // 
            // mnuViewToolbox1
            // 
            this.mnuViewToolbox1.Key = "mnuViewToolbox";
            this.mnuViewToolbox1.Name = "mnuViewToolbox1";
            // 
            // mnuViewProperties1
            // 
            this.mnuViewProperties1.Key = "mnuViewProperties";
            this.mnuViewProperties1.Name = "mnuViewProperties1";
            // 
            // mnuViewBorder1
            // 
            this.mnuViewBorder1.Key = "mnuViewBorder";
            this.mnuViewBorder1.Name = "mnuViewBorder1";
            // 
            // mnuViewTabOrder1
            // 
            this.mnuViewTabOrder1.Key = "mnuViewTabOrder";
            this.mnuViewTabOrder1.Name = "mnuViewTabOrder1";
            // 
            // Separator29
            // 
            this.Separator29.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator29.Key = "Separator";
            this.Separator29.Name = "Separator29";
            // 
            // mnuGeneralOptions1
            // 
            this.mnuGeneralOptions1.Key = "mnuGeneralOptions";
            this.mnuGeneralOptions1.Name = "mnuGeneralOptions1";
            // 
            // mnuHelp
            // 
            this.mnuHelp.Commands.AddRange(new Janus.Windows.UI.CommandBars.UICommand[] {
            this.mnuViewHelp1,
            this.Separator30,
            this.mnuViewAbout1});
            this.mnuHelp.Key = "mnuHelp";
            this.mnuHelp.Name = "mnuHelp";
            this.mnuHelp.Text = "Help";
            // 
            // mnuViewHelp1
            // 
            this.mnuViewHelp1.Key = "mnuViewHelp";
            this.mnuViewHelp1.Name = "mnuViewHelp1";
            // 
            // Separator30
            // 
            this.Separator30.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator30.Key = "Separator";
            this.Separator30.Name = "Separator30";
            // 
            // mnuViewAbout1
            // 
            this.mnuViewAbout1.Key = "mnuViewAbout";
            this.mnuViewAbout1.Name = "mnuViewAbout1";
            // 
            // mnuViewTable
            // 
            this.mnuViewTable.ImageKey = "Tables.bmp";
            this.mnuViewTable.Key = "mnuViewTable";
            this.mnuViewTable.Name = "mnuViewTable";
            this.mnuViewTable.Text = "Design";
            // 
            // mnuViewField
            // 
            this.mnuViewField.ImageKey = "Field.bmp";
            this.mnuViewField.Key = "mnuViewField";
            this.mnuViewField.Name = "mnuViewField";
            this.mnuViewField.Text = "Define Field";
            // 
            // mnuViewToolbar
            // 
            this.mnuViewToolbar.ImageKey = "Toolbar.bmp";
            this.mnuViewToolbar.Key = "mnuViewToolbar";
            this.mnuViewToolbar.Name = "mnuViewToolbar";
            this.mnuViewToolbar.Text = "Toolbar";
            // 
            // mnuViewCodeSnippets
            // 
            this.mnuViewCodeSnippets.ImageKey = "Run.bmp";
            this.mnuViewCodeSnippets.Key = "mnuViewCodeSnippets";
            this.mnuViewCodeSnippets.Name = "mnuViewCodeSnippets";
            this.mnuViewCodeSnippets.Text = "Code Snippets";
            // 
            // mnuViewTableCreate
            // 
            this.mnuViewTableCreate.ImageKey = "TablesCreate.bmp";
            this.mnuViewTableCreate.Key = "mnuViewTableCreate";
            this.mnuViewTableCreate.Name = "mnuViewTableCreate";
            this.mnuViewTableCreate.Text = "Create";
            // 
            // mnuViewBorder
            // 
            this.mnuViewBorder.ImageKey = "application.png";
            this.mnuViewBorder.Key = "mnuViewBorder";
            this.mnuViewBorder.Name = "mnuViewBorder";
            this.mnuViewBorder.Text = "Frame";
            // 
            // mnuToolExisitingField
            // 
            this.mnuToolExisitingField.ImageKey = "tb_textbox.png";
            this.mnuToolExisitingField.Key = "mnuToolExisitingField";
            this.mnuToolExisitingField.Name = "mnuToolExisitingField";
            this.mnuToolExisitingField.Text = "Existing Fields";
            // 
            // mnuToolNewField
            // 
            this.mnuToolNewField.ImageKey = "tb_textboxNew.png";
            this.mnuToolNewField.Key = "mnuToolNewField";
            this.mnuToolNewField.Name = "mnuToolNewField";
            this.mnuToolNewField.Text = "Create Field";
            // 
            // mnuToolContainers
            // 
            this.mnuToolContainers.ImageKey = "tb_panel.png";
            this.mnuToolContainers.Key = "mnuToolContainers";
            this.mnuToolContainers.Name = "mnuToolContainers";
            this.mnuToolContainers.Text = "Panels";
            // 
            // mnuToolLists
            // 
            this.mnuToolLists.ImageKey = "tb_Lists.png";
            this.mnuToolLists.Key = "mnuToolLists";
            this.mnuToolLists.Name = "mnuToolLists";
            this.mnuToolLists.Text = "Lists";
            // 
            // mnuToolControls
            // 
            this.mnuToolControls.ImageKey = "tb_SpecialControls.png";
            this.mnuToolControls.Key = "mnuToolControls";
            this.mnuToolControls.Name = "mnuToolControls";
            this.mnuToolControls.Text = "Specialized Controls";
            // 
            // mnuToolButtons
            // 
            this.mnuToolButtons.ImageKey = "button.png";
            this.mnuToolButtons.Key = "mnuToolButtons";
            this.mnuToolButtons.Name = "mnuToolButtons";
            this.mnuToolButtons.Text = "Buttons and Picklists";
            // 
            // mnuToolCascade
            // 
            this.mnuToolCascade.ImageKey = "tb_Cascade.png";
            this.mnuToolCascade.Key = "mnuToolCascade";
            this.mnuToolCascade.Name = "mnuToolCascade";
            this.mnuToolCascade.Text = "Cascading Dropdowns";
            // 
            // smallImageList
            // 
            this.smallImageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("smallImageList.ImageStream")));
            this.smallImageList.TransparentColor = System.Drawing.Color.Fuchsia;
            this.smallImageList.Images.SetKeyName(0, "Run.bmp");
            this.smallImageList.Images.SetKeyName(1, "Solution.bmp");
            this.smallImageList.Images.SetKeyName(2, "Toolbox.bmp");
            this.smallImageList.Images.SetKeyName(3, "ctl_TabOrder.bmp");
            this.smallImageList.Images.SetKeyName(4, "ctl_BringToFront.bmp");
            this.smallImageList.Images.SetKeyName(5, "ctl_SendToBack.bmp");
            this.smallImageList.Images.SetKeyName(6, "ctl_SizeToGrid.bmp");
            this.smallImageList.Images.SetKeyName(7, "ACT_act.bmp");
            this.smallImageList.Images.SetKeyName(8, "ACT_Design_Layout.bmp");
            this.smallImageList.Images.SetKeyName(9, "MathMadeSimple32.bmp");
            this.smallImageList.Images.SetKeyName(10, "ACT_Calendar_Fields.bmp");
            this.smallImageList.Images.SetKeyName(11, "Cut.bmp");
            this.smallImageList.Images.SetKeyName(12, "Copy.bmp");
            this.smallImageList.Images.SetKeyName(13, "Paste.bmp");
            this.smallImageList.Images.SetKeyName(14, "TabOrder.bmp");
            this.smallImageList.Images.SetKeyName(15, "Designer.bmp");
            this.smallImageList.Images.SetKeyName(16, "Toolbox.bmp");
            this.smallImageList.Images.SetKeyName(17, "Math.bmp");
            this.smallImageList.Images.SetKeyName(18, "Help.bmp");
            this.smallImageList.Images.SetKeyName(19, "About.bmp");
            this.smallImageList.Images.SetKeyName(20, "General.bmp");
            this.smallImageList.Images.SetKeyName(21, "panel_Priorities.bmp");
            this.smallImageList.Images.SetKeyName(22, "Tables.bmp");
            this.smallImageList.Images.SetKeyName(23, "TablesCreate.bmp");
            this.smallImageList.Images.SetKeyName(24, "Field.bmp");
            this.smallImageList.Images.SetKeyName(25, "Toolbar.bmp");
            this.smallImageList.Images.SetKeyName(26, "application.png");
            this.smallImageList.Images.SetKeyName(27, "Align_bottom.png");
            this.smallImageList.Images.SetKeyName(28, "Align_Centers.png");
            this.smallImageList.Images.SetKeyName(29, "Align_Left.png");
            this.smallImageList.Images.SetKeyName(30, "Align_Middles.png");
            this.smallImageList.Images.SetKeyName(31, "Align_Right.png");
            this.smallImageList.Images.SetKeyName(32, "Align_top.png");
            this.smallImageList.Images.SetKeyName(33, "ctl_DecreaseHorizSpace.png");
            this.smallImageList.Images.SetKeyName(34, "ctl_MakeHorizSpaceEqual.png");
            this.smallImageList.Images.SetKeyName(35, "ctl_MakeSameHeight.png");
            this.smallImageList.Images.SetKeyName(36, "ctl_MakeSameSize.png");
            this.smallImageList.Images.SetKeyName(37, "ctl_MakeSameWidth.png");
            this.smallImageList.Images.SetKeyName(38, "ctl_MakeHorizSpaceEqual.png");
            this.smallImageList.Images.SetKeyName(39, "ctl_DecreaseHorizSpace.png");
            this.smallImageList.Images.SetKeyName(40, "ctl_IncreaseHorizSpace.png");
            this.smallImageList.Images.SetKeyName(41, "ctl_MakeHorizSpaceEqual.png");
            this.smallImageList.Images.SetKeyName(42, "ctl_RemoveHorizSpace.png");
            this.smallImageList.Images.SetKeyName(43, "ctl_MakeSpaceEqual.png");
            this.smallImageList.Images.SetKeyName(44, "ctl_DecreaseVertSpace.png");
            this.smallImageList.Images.SetKeyName(45, "ctl_IncreaseVertSpace.png");
            this.smallImageList.Images.SetKeyName(46, "ctl_RemoveVertSpace.png");
            this.smallImageList.Images.SetKeyName(47, "ctl_CenterHoriz.png");
            this.smallImageList.Images.SetKeyName(48, "ctl_CenterVert.png");
            this.smallImageList.Images.SetKeyName(49, "Save.png");
            this.smallImageList.Images.SetKeyName(50, "application_form_add.png");
            this.smallImageList.Images.SetKeyName(51, "application_form.png");
            this.smallImageList.Images.SetKeyName(52, "application_view_tile.png");
            this.smallImageList.Images.SetKeyName(53, "control_power.png");
            this.smallImageList.Images.SetKeyName(54, "button.png");
            this.smallImageList.Images.SetKeyName(55, "ctl_BringToFront.png");
            this.smallImageList.Images.SetKeyName(56, "ctl_SendToBack.png");
            this.smallImageList.Images.SetKeyName(57, "ctl_TabOrder.png");
            this.smallImageList.Images.SetKeyName(58, "tb_Cascade.png");
            this.smallImageList.Images.SetKeyName(59, "tb_project.png");
            this.smallImageList.Images.SetKeyName(60, "tb_panel.png");
            this.smallImageList.Images.SetKeyName(61, "tb_SpecialControls.png");
            this.smallImageList.Images.SetKeyName(62, "tb_textbox.png");
            this.smallImageList.Images.SetKeyName(63, "tb_textboxNew.png");
            this.smallImageList.Images.SetKeyName(64, "tb_Lists.png");
            // 
            // LeftRebar1
            // 
            this.LeftRebar1.CommandManager = this.uiCommandManager1;
            this.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left;
            this.LeftRebar1.Location = new System.Drawing.Point(0, 28);
            this.LeftRebar1.Name = "LeftRebar1";
            this.LeftRebar1.Size = new System.Drawing.Size(0, 357);
            // 
            // RightRebar1
            // 
            this.RightRebar1.CommandManager = this.uiCommandManager1;
            this.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right;
            this.RightRebar1.Location = new System.Drawing.Point(703, 28);
            this.RightRebar1.Name = "RightRebar1";
            this.RightRebar1.Size = new System.Drawing.Size(0, 357);
            // 
            // TopRebar1
            // 
            this.TopRebar1.CommandBars.AddRange(new Janus.Windows.UI.CommandBars.UICommandBar[] {
            this.uiToolbar,
            this.uiMenuBar,
            this.uiToolbox});
            this.TopRebar1.CommandManager = this.uiCommandManager1;
            this.TopRebar1.Controls.Add(this.uiMenuBar);
            this.TopRebar1.Controls.Add(this.uiToolbar);
            this.TopRebar1.Controls.Add(this.uiToolbox);
            this.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top;
            this.TopRebar1.Location = new System.Drawing.Point(0, 0);
            this.TopRebar1.Name = "TopRebar1";
            this.TopRebar1.Size = new System.Drawing.Size(1164, 78);
            // 
            // GridEX_Functions
            // 
            this.GridEX_Functions.AllowCardSizing = false;
            this.GridEX_Functions.ColumnAutoResize = true;
            GridEX_Functions_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Functions_DesignTimeLayout.LayoutString");
            this.GridEX_Functions.DesignTimeLayout = GridEX_Functions_DesignTimeLayout;
            this.GridEX_Functions.Dock = System.Windows.Forms.DockStyle.Fill;
            this.GridEX_Functions.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Default;
            this.GridEX_Functions.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.GridEX_Functions.GridLines = Janus.Windows.GridEX.GridLines.Both;
            this.GridEX_Functions.GroupByBoxVisible = false;
            this.GridEX_Functions.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive;
            this.GridEX_Functions.Location = new System.Drawing.Point(0, 32);
            this.GridEX_Functions.Name = "GridEX_Functions";
            this.GridEX_Functions.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Blue;
            this.GridEX_Functions.Size = new System.Drawing.Size(872, 115);
            this.GridEX_Functions.TabIndex = 4;
            this.GridEX_Functions.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007;
            this.GridEX_Functions.CellValueChanged += new Janus.Windows.GridEX.ColumnActionEventHandler(this.GridEX_Functions_CellValueChanged);
            this.GridEX_Functions.CellUpdated += new Janus.Windows.GridEX.ColumnActionEventHandler(this.GridEX_Functions_CellUpdated);
            this.GridEX_Functions.UpdatingCell += new Janus.Windows.GridEX.UpdatingCellEventHandler(this.GridEX_Functions_UpdatingCell);
            this.GridEX_Functions.DoubleClick += new System.EventHandler(this.GridEX_Functions_DoubleClick);
            // 
            // Separator13
            // 
            this.Separator13.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator13.Key = "Separator";
            this.Separator13.Name = "Separator13";
            // 
            // Separator14
            // 
            this.Separator14.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator14.Key = "Separator";
            this.Separator14.Name = "Separator14";
            // 
            // mnuEditCut3
            // 
            this.mnuEditCut3.Key = "mnuEditCut";
            this.mnuEditCut3.Name = "mnuEditCut3";
            // 
            // mnuEditCopy3
            // 
            this.mnuEditCopy3.Key = "mnuEditCopy";
            this.mnuEditCopy3.Name = "mnuEditCopy3";
            // 
            // mnuEditPaste3
            // 
            this.mnuEditPaste3.Key = "mnuEditPaste";
            this.mnuEditPaste3.Name = "mnuEditPaste3";
            // 
            // Separator17
            // 
            this.Separator17.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator17.Key = "Separator";
            this.Separator17.Name = "Separator17";
            // 
            // mnuViewToolbox2
            // 
            this.mnuViewToolbox2.Key = "mnuViewToolbox";
            this.mnuViewToolbox2.Name = "mnuViewToolbox2";
            // 
            // Separator24
            // 
            this.Separator24.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator24.Key = "Separator";
            this.Separator24.Name = "Separator24";
            // 
            // mnuViewMathFunctions2
            // 
            this.mnuViewMathFunctions2.Key = "mnuViewMathFunctions";
            this.mnuViewMathFunctions2.Name = "mnuViewMathFunctions2";
            // 
            // Separator11
            // 
            this.Separator11.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator11.Key = "Separator";
            this.Separator11.Name = "Separator11";
            // 
            // mnuEditAlignLefts2
            // 
            this.mnuEditAlignLefts2.Key = "mnuEditAlignLefts";
            this.mnuEditAlignLefts2.Name = "mnuEditAlignLefts2";
            // 
            // mnuEditAlignCenters2
            // 
            this.mnuEditAlignCenters2.Key = "mnuEditAlignCenters";
            this.mnuEditAlignCenters2.Name = "mnuEditAlignCenters2";
            // 
            // mnuEditAlignRights2
            // 
            this.mnuEditAlignRights2.Key = "mnuEditAlignRights";
            this.mnuEditAlignRights2.Name = "mnuEditAlignRights2";
            // 
            // Separator15
            // 
            this.Separator15.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator15.Key = "Separator";
            this.Separator15.Name = "Separator15";
            // 
            // mnuEditAlignTops2
            // 
            this.mnuEditAlignTops2.Key = "mnuEditAlignTops";
            this.mnuEditAlignTops2.Name = "mnuEditAlignTops2";
            // 
            // mnuEditAlignMiddles2
            // 
            this.mnuEditAlignMiddles2.Key = "mnuEditAlignMiddles";
            this.mnuEditAlignMiddles2.Name = "mnuEditAlignMiddles2";
            // 
            // mnuEditAlignBottoms2
            // 
            this.mnuEditAlignBottoms2.Key = "mnuEditAlignBottoms";
            this.mnuEditAlignBottoms2.Name = "mnuEditAlignBottoms2";
            // 
            // Separator16
            // 
            this.Separator16.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator16.Key = "Separator";
            this.Separator16.Name = "Separator16";
            // 
            // Separator19
            // 
            this.Separator19.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator19.Key = "Separator";
            this.Separator19.Name = "Separator19";
            // 
            // Separator20
            // 
            this.Separator20.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator20.Key = "Separator";
            this.Separator20.Name = "Separator20";
            // 
            // Separator21
            // 
            this.Separator21.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator21.Key = "Separator";
            this.Separator21.Name = "Separator21";
            // 
            // Separator22
            // 
            this.Separator22.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator22.Key = "Separator";
            this.Separator22.Name = "Separator22";
            // 
            // Separator23
            // 
            this.Separator23.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator23.Key = "Separator";
            this.Separator23.Name = "Separator23";
            // 
            // mnuTabOrder1
            // 
            this.mnuTabOrder1.Key = "mnuTabOrder";
            this.mnuTabOrder1.Name = "mnuTabOrder1";
            // 
            // mnuFile2
            // 
            this.mnuFile2.Key = "mnuFile";
            this.mnuFile2.Name = "mnuFile2";
            // 
            // mnuEdit2
            // 
            this.mnuEdit2.Key = "mnuEdit";
            this.mnuEdit2.Name = "mnuEdit2";
            // 
            // mnuView2
            // 
            this.mnuView2.Key = "mnuView";
            this.mnuView2.Name = "mnuView2";
            // 
            // mnuHelp2
            // 
            this.mnuHelp2.Key = "mnuHelp";
            this.mnuHelp2.Name = "mnuHelp2";
            // 
            // Separator2
            // 
            this.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator2.Key = "Separator";
            this.Separator2.Name = "Separator2";
            // 
            // Separator3
            // 
            this.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator3.Key = "Separator";
            this.Separator3.Name = "Separator3";
            // 
            // Separator5
            // 
            this.Separator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator5.Key = "Separator";
            this.Separator5.Name = "Separator5";
            // 
            // Separator10
            // 
            this.Separator10.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator10.Key = "Separator";
            this.Separator10.Name = "Separator10";
            // 
            // Separator9
            // 
            this.Separator9.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator9.Key = "Separator";
            this.Separator9.Name = "Separator9";
            // 
            // Separator25
            // 
            this.Separator25.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator25.Key = "Separator";
            this.Separator25.Name = "Separator25";
            // 
            // Separator7
            // 
            this.Separator7.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator7.Key = "Separator";
            this.Separator7.Name = "Separator7";
            // 
            // Separator26
            // 
            this.Separator26.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator26.Key = "Separator";
            this.Separator26.Name = "Separator26";
            // 
            // mnuTabOrder2
            // 
            this.mnuTabOrder2.Key = "mnuTabOrder";
            this.mnuTabOrder2.Name = "mnuTabOrder2";
            // 
            // Separator8
            // 
            this.Separator8.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator8.Key = "Separator";
            this.Separator8.Name = "Separator8";
            // 
            // mnuEditCut2
            // 
            this.mnuEditCut2.Key = "mnuEditCut";
            this.mnuEditCut2.Name = "mnuEditCut2";
            // 
            // mnuEditCopy2
            // 
            this.mnuEditCopy2.Key = "mnuEditCopy";
            this.mnuEditCopy2.Name = "mnuEditCopy2";
            // 
            // mnuEditPaste2
            // 
            this.mnuEditPaste2.Key = "mnuEditPaste";
            this.mnuEditPaste2.Name = "mnuEditPaste2";
            // 
            // mnuEditDelete2
            // 
            this.mnuEditDelete2.Key = "mnuEditDelete";
            this.mnuEditDelete2.Name = "mnuEditDelete2";
            // 
            // Separator1
            // 
            this.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator1.Key = "Separator";
            this.Separator1.Name = "Separator1";
            // 
            // Separator12
            // 
            this.Separator12.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator12.Key = "Separator";
            this.Separator12.Name = "Separator12";
            // 
            // mnuFile1
            // 
            this.mnuFile1.Key = "mnuFile";
            this.mnuFile1.Name = "mnuFile1";
            // 
            // mnuEdit1
            // 
            this.mnuEdit1.Key = "mnuEdit";
            this.mnuEdit1.Name = "mnuEdit1";
            // 
            // mnuView1
            // 
            this.mnuView1.Key = "mnuView";
            this.mnuView1.Name = "mnuView1";
            // 
            // mnuTools1
            // 
            this.mnuTools1.Key = "mnuTools";
            this.mnuTools1.Name = "mnuTools1";
            // 
            // mnuHelp1
            // 
            this.mnuHelp1.Key = "mnuHelp";
            this.mnuHelp1.Name = "mnuHelp1";
            // 
            // uiPanelManager1
            // 
            this.uiPanelManager1.BackColorAutoHideStrip = System.Drawing.Color.FromArgb(((int)(((byte)(208)))), ((int)(((byte)(212)))), ((int)(((byte)(221)))));
            this.uiPanelManager1.BackColorGradientAutoHideStrip = System.Drawing.Color.FromArgb(((int)(((byte)(194)))), ((int)(((byte)(212)))), ((int)(((byte)(232)))));
            this.uiPanelManager1.BackColorGradientSplitter = System.Drawing.Color.FromArgb(((int)(((byte)(155)))), ((int)(((byte)(159)))), ((int)(((byte)(166)))));
            this.uiPanelManager1.ContainerControl = this;
            this.uiPanelManager1.ImageList = this.smallImageList;
            this.uiPanelManager1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Blue;
            this.uiPanelManager1.OfficeCustomColor = System.Drawing.Color.FromArgb(((int)(((byte)(234)))), ((int)(((byte)(234)))), ((int)(((byte)(234)))));
            this.uiPanelManager1.PanelPadding.Bottom = 0;
            this.uiPanelManager1.PanelPadding.Left = 0;
            this.uiPanelManager1.PanelPadding.Right = 0;
            this.uiPanelManager1.PanelPadding.Top = 5;
            this.uiPanelManager1.SettingsKey = "uiPanelManager1";
            this.uiPanelManager1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003;
            this.uiPanelGroup1.Id = new System.Guid("be85d5b3-3710-4af3-9175-85fb58449645");
            this.uiPanelToolbox.Id = new System.Guid("4170238a-3c17-48e3-9531-b392b89896ab");
            this.uiPanelGroup1.Panels.Add(this.uiPanelToolbox);
            this.uiPanelProperties.Id = new System.Guid("5661cdc4-f6cb-4ad4-bfe8-f11e39b6c0c5");
            this.uiPanelGroup1.Panels.Add(this.uiPanelProperties);
            this.uiPanelManager1.Panels.Add(this.uiPanelGroup1);
            this.uiPanelOutput.Id = new System.Guid("d05705c2-75db-4118-8004-67c720c4e865");
            this.uiPanelManager1.Panels.Add(this.uiPanelOutput);
            this.uiPanelSolution.Id = new System.Guid("ec5dfca9-fad7-47fb-9007-884a0817a469");
            this.uiPanelManager1.Panels.Add(this.uiPanelSolution);
            this.uiPanelExplorer.Id = new System.Guid("e88a3dbf-162a-495f-9a74-cf06f516cfc0");
            this.uiPanelManager1.Panels.Add(this.uiPanelExplorer);
            this.uiPanelMathFunctions.Id = new System.Guid("4165414b-9e3a-49a2-9225-61692c6f0534");
            this.uiPanelManager1.Panels.Add(this.uiPanelMathFunctions);
            this.uiPanelCodeSnippets.Id = new System.Guid("b9b9e31c-6a7a-408d-b829-03109e86a2df");
            this.uiPanelManager1.Panels.Add(this.uiPanelCodeSnippets);

            this.uiPanelManager1.BeginPanelInfo();
            this.uiPanelManager1.AddDockPanelInfo(new System.Guid("be85d5b3-3710-4af3-9175-85fb58449645"), Janus.Windows.UI.Dock.PanelGroupStyle.HorizontalTiles, Janus.Windows.UI.Dock.PanelDockStyle.Left, false, new System.Drawing.Size(290, 648), true);
            this.uiPanelManager1.AddDockPanelInfo(new System.Guid("4170238a-3c17-48e3-9531-b392b89896ab"), new System.Guid("be85d5b3-3710-4af3-9175-85fb58449645"), 262, true);
            this.uiPanelManager1.AddDockPanelInfo(new System.Guid("5661cdc4-f6cb-4ad4-bfe8-f11e39b6c0c5"), new System.Guid("be85d5b3-3710-4af3-9175-85fb58449645"), 351, true);

            this.uiPanelManager1.AddDockPanelInfo(new System.Guid("d05705c2-75db-4118-8004-67c720c4e865"), Janus.Windows.UI.Dock.PanelDockStyle.Bottom, new System.Drawing.Size(584, 147), true);
            this.uiPanelManager1.AddDockPanelInfo(new System.Guid("ec5dfca9-fad7-47fb-9007-884a0817a469"), Janus.Windows.UI.Dock.PanelDockStyle.Left, new System.Drawing.Size(287, 813), true);
            this.uiPanelManager1.AddDockPanelInfo(new System.Guid("e88a3dbf-162a-495f-9a74-cf06f516cfc0"), Janus.Windows.UI.Dock.PanelDockStyle.Bottom, new System.Drawing.Size(609, 169), true);
            this.uiPanelManager1.AddDockPanelInfo(new System.Guid("4165414b-9e3a-49a2-9225-61692c6f0534"), Janus.Windows.UI.Dock.PanelDockStyle.Bottom, new System.Drawing.Size(874, 175), true);
            this.uiPanelManager1.AddDockPanelInfo(new System.Guid("b9b9e31c-6a7a-408d-b829-03109e86a2df"), Janus.Windows.UI.Dock.PanelDockStyle.Bottom, new System.Drawing.Size(609, 200), true);

            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("ec5dfca9-fad7-47fb-9007-884a0817a469"), new System.Drawing.Point(-1, -1), new System.Drawing.Size(-1, -1), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("3471bc9f-0b7b-47d0-bf07-1cd4bd7c2bc4"), new System.Drawing.Point(-1, -1), new System.Drawing.Size(-1, -1), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("c655b3d9-9714-4334-9f3b-fed08e06b3e0"), new System.Drawing.Point(-1018, 319), new System.Drawing.Size(200, 200), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("d05705c2-75db-4118-8004-67c720c4e865"), new System.Drawing.Point(259, 199), new System.Drawing.Size(200, 200), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("4cc192d2-3012-48a8-b932-1c6bedffaca6"), new System.Drawing.Point(591, 355), new System.Drawing.Size(200, 200), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("32900a01-6e8e-419f-876e-6a49ee8cac5c"), Janus.Windows.UI.Dock.PanelGroupStyle.Tabbed, true, new System.Drawing.Point(200, 256), new System.Drawing.Size(397, 378), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("5267486f-2d8d-46a0-a23a-721fe608e120"), new System.Guid("32900a01-6e8e-419f-876e-6a49ee8cac5c"), 95, false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("683de1ed-9ec6-4b0e-90de-69d4c589cf80"), new System.Guid("32900a01-6e8e-419f-876e-6a49ee8cac5c"), 95, false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("a8008b61-4370-421f-bf0a-0360ca3a9134"), new System.Guid("32900a01-6e8e-419f-876e-6a49ee8cac5c"), 95, false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("b54115de-805c-4418-bf58-70550159037b"), Janus.Windows.UI.Dock.PanelGroupStyle.Tabbed, false, new System.Drawing.Point(-787, 316), new System.Drawing.Size(200, 200), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("4decf257-2abf-478d-8934-51214a6f5678"), new System.Guid("b54115de-805c-4418-bf58-70550159037b"), -1, false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("e88a3dbf-162a-495f-9a74-cf06f516cfc0"), new System.Guid("b54115de-805c-4418-bf58-70550159037b"), -1, false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("fe1fbcf4-c774-46ef-bf27-c651ab834cef"), new System.Drawing.Point(-1, -1), new System.Drawing.Size(-1, -1), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("b5e205da-3296-449a-87b4-9ba42260cd46"), new System.Drawing.Point(-1, -1), new System.Drawing.Size(-1, -1), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("edf9df31-6234-49ef-a2d2-22dd615280a6"), new System.Drawing.Point(-1, -1), new System.Drawing.Size(-1, -1), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("4165414b-9e3a-49a2-9225-61692c6f0534"), new System.Drawing.Point(-704, 498), new System.Drawing.Size(200, 200), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("c554aed9-8760-435f-9ce8-cd6f0dc02299"), new System.Drawing.Point(-1, -1), new System.Drawing.Size(-1, -1), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("f181c2e4-5595-42d4-8e01-f9f444fec9ad"), new System.Drawing.Point(1579, 269), new System.Drawing.Size(200, 200), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("8921c5a3-8841-4605-86a9-d617ca74b245"), new System.Drawing.Point(1519, 228), new System.Drawing.Size(200, 200), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("337f737e-2514-4bcf-9947-060ade1f6731"), new System.Drawing.Point(1359, 393), new System.Drawing.Size(200, 200), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("5661cdc4-f6cb-4ad4-bfe8-f11e39b6c0c5"), new System.Drawing.Point(2299, 572), new System.Drawing.Size(200, 200), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("b9b9e31c-6a7a-408d-b829-03109e86a2df"), new System.Drawing.Point(-1, -1), new System.Drawing.Size(-1, -1), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("4170238a-3c17-48e3-9531-b392b89896ab"), new System.Drawing.Point(2121, 528), new System.Drawing.Size(200, 200), false);
            this.uiPanelManager1.EndPanelInfo();
            // 
            // uiPanelGroup1
            // 
            this.uiPanelGroup1.Location = new System.Drawing.Point(0, 83);
            this.uiPanelGroup1.Name = "uiPanelGroup1";
            this.uiPanelGroup1.Size = new System.Drawing.Size(290, 648);
            this.uiPanelGroup1.TabIndex = 7;
            // 
            // uiPanelToolbox
            // 
            this.uiPanelToolbox.ActiveCaptionFormatStyle.BackColor = System.Drawing.SystemColors.GradientInactiveCaption;
            this.uiPanelToolbox.ActiveCaptionFormatStyle.ForeColor = System.Drawing.Color.Black;
            this.uiPanelToolbox.AllowResize = Janus.Windows.UI.InheritableBoolean.True;
            this.uiPanelToolbox.BackColor = System.Drawing.Color.White;
            this.uiPanelToolbox.CaptionFormatStyle.BackColor = System.Drawing.SystemColors.GradientInactiveCaption;
            this.uiPanelToolbox.CaptionFormatStyle.FontSize = 10F;
            this.uiPanelToolbox.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(64)))), ((int)(((byte)(64)))), ((int)(((byte)(64)))));
            this.uiPanelToolbox.CaptionHeight = 28;
            this.uiPanelToolbox.FloatingLocation = new System.Drawing.Point(2121, 528);
            this.uiPanelToolbox.ImageKey = "tb_textbox.png";
            this.uiPanelToolbox.InfoTextFormatStyle.BackColor = System.Drawing.Color.Red;
            this.uiPanelToolbox.InnerContainer = this.uiPanelInfoContainer;
            this.uiPanelToolbox.InnerContainerFormatStyle.BackColor = System.Drawing.Color.Red;
            this.uiPanelToolbox.Location = new System.Drawing.Point(0, 0);
            this.uiPanelToolbox.Name = "uiPanelToolbox";
            this.uiPanelToolbox.Size = new System.Drawing.Size(286, 276);
            this.uiPanelToolbox.TabIndex = 4;
            this.uiPanelToolbox.TabStateStyles.FormatStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(191)))), ((int)(((byte)(205)))), ((int)(((byte)(219)))));
            this.uiPanelToolbox.TabStateStyles.SelectedFormatStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(191)))), ((int)(((byte)(205)))), ((int)(((byte)(219)))));
            this.uiPanelToolbox.Text = "Existing fields - toolbox";
            // 
            // uiPanelInfoContainer
            // 
            this.uiPanelInfoContainer.Controls.Add(this.pnlToolbaxes);
            this.uiPanelInfoContainer.Location = new System.Drawing.Point(1, 28);
            this.uiPanelInfoContainer.Name = "uiPanelInfoContainer";
            this.uiPanelInfoContainer.Size = new System.Drawing.Size(284, 247);
            this.uiPanelInfoContainer.TabIndex = 0;
            // 
            // pnlToolbaxes
            // 
            this.pnlToolbaxes.Controls.Add(this.panel2);
            this.pnlToolbaxes.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlToolbaxes.Location = new System.Drawing.Point(0, 0);
            this.pnlToolbaxes.Name = "pnlToolbaxes";
            this.pnlToolbaxes.Size = new System.Drawing.Size(284, 247);
            this.pnlToolbaxes.TabIndex = 6;
            // 
            // panel2
            // 
            this.panel2.Controls.Add(this.myToolboxCascadeControls);
            this.panel2.Controls.Add(this.myToolboxGenericControls);
            this.panel2.Controls.Add(this.myToolboxContainerControls);
            this.panel2.Controls.Add(this.myToolboxSpecializedControls);
            this.panel2.Controls.Add(this.myToolboxExistingField);
            this.panel2.Controls.Add(this.myToolboxCodeSnippets);
            this.panel2.Controls.Add(this.myToolboxParentLists);
            this.panel2.Controls.Add(this.myToolboxChildLists);
            this.panel2.Controls.Add(this.myToolboxNewFields);
            this.panel2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel2.Location = new System.Drawing.Point(0, 0);
            this.panel2.Margin = new System.Windows.Forms.Padding(10, 3, 3, 3);
            this.panel2.Name = "panel2";
            this.panel2.Padding = new System.Windows.Forms.Padding(5, 0, 0, 0);
            this.panel2.Size = new System.Drawing.Size(284, 247);
            this.panel2.TabIndex = 16;
            // 
            // myToolboxCascadeControls
            // 
            this.myToolboxCascadeControls.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.myToolboxCascadeControls.DesignerHost = null;
            this.myToolboxCascadeControls.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.myToolboxCascadeControls.FormattingEnabled = true;
            this.myToolboxCascadeControls.IntegralHeight = false;
            this.myToolboxCascadeControls.ItemHeight = 18;
            this.myToolboxCascadeControls.Items.AddRange(new object[] {
            ((object)(resources.GetObject("myToolboxCascadeControls.Items"))),
            ((object)(resources.GetObject("myToolboxCascadeControls.Items1"))),
            ((object)(resources.GetObject("myToolboxCascadeControls.Items2"))),
            ((object)(resources.GetObject("myToolboxCascadeControls.Items3"))),
            ((object)(resources.GetObject("myToolboxCascadeControls.Items4")))});
            this.myToolboxCascadeControls.Location = new System.Drawing.Point(91, 137);
            this.myToolboxCascadeControls.Name = "myToolboxCascadeControls";
            this.myToolboxCascadeControls.Size = new System.Drawing.Size(135, 40);
            this.myToolboxCascadeControls.TabIndex = 19;
            this.myToolboxCascadeControls.ToolboxType = ToolboxType.ACTNewFieldToolTypes;
            // 
            // myToolboxGenericControls
            // 
            this.myToolboxGenericControls.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.myToolboxGenericControls.DesignerHost = null;
            this.myToolboxGenericControls.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.myToolboxGenericControls.FormattingEnabled = true;
            this.myToolboxGenericControls.IntegralHeight = false;
            this.myToolboxGenericControls.ItemHeight = 18;
            this.myToolboxGenericControls.Items.AddRange(new object[] {
            ((object)(resources.GetObject("myToolboxGenericControls.Items"))),
            ((object)(resources.GetObject("myToolboxGenericControls.Items1"))),
            ((object)(resources.GetObject("myToolboxGenericControls.Items2"))),
            ((object)(resources.GetObject("myToolboxGenericControls.Items3"))),
            ((object)(resources.GetObject("myToolboxGenericControls.Items4")))});
            this.myToolboxGenericControls.Location = new System.Drawing.Point(164, 6);
            this.myToolboxGenericControls.Name = "myToolboxGenericControls";
            this.myToolboxGenericControls.Size = new System.Drawing.Size(86, 40);
            this.myToolboxGenericControls.TabIndex = 18;
            this.myToolboxGenericControls.ToolboxType = ToolboxType.ACTNewFieldToolTypes;
            // 
            // myToolboxContainerControls
            // 
            this.myToolboxContainerControls.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.myToolboxContainerControls.DesignerHost = null;
            this.myToolboxContainerControls.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.myToolboxContainerControls.FormattingEnabled = true;
            this.myToolboxContainerControls.IntegralHeight = false;
            this.myToolboxContainerControls.ItemHeight = 18;
            this.myToolboxContainerControls.Items.AddRange(new object[] {
            ((object)(resources.GetObject("myToolboxContainerControls.Items"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items1"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items2"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items3"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items4"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items5"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items6"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items7"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items8"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items9"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items10"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items11"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items12"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items13"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items14"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items15"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items16"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items17"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items18"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items19"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items20"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items21"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items22"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items23"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items24"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items25"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items26"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items27"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items28"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items29"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items30"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items31"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items32"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items33"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items34"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items35"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items36"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items37"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items38"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items39"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items40"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items41"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items42"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items43"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items44"))),
            ((object)(resources.GetObject("myToolboxContainerControls.Items45")))});
            this.myToolboxContainerControls.Location = new System.Drawing.Point(164, 70);
            this.myToolboxContainerControls.Name = "myToolboxContainerControls";
            this.myToolboxContainerControls.Size = new System.Drawing.Size(86, 40);
            this.myToolboxContainerControls.TabIndex = 17;
            this.myToolboxContainerControls.ToolboxType = ToolboxType.ACTAvailableFieldToolTypes;
            // 
            // myToolboxSpecializedControls
            // 
            this.myToolboxSpecializedControls.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.myToolboxSpecializedControls.DesignerHost = null;
            this.myToolboxSpecializedControls.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.myToolboxSpecializedControls.FormattingEnabled = true;
            this.myToolboxSpecializedControls.IntegralHeight = false;
            this.myToolboxSpecializedControls.ItemHeight = 18;
            this.myToolboxSpecializedControls.Items.AddRange(new object[] {
            ((object)(resources.GetObject("myToolboxSpecializedControls.Items"))),
            ((object)(resources.GetObject("myToolboxSpecializedControls.Items1"))),
            ((object)(resources.GetObject("myToolboxSpecializedControls.Items2"))),
            ((object)(resources.GetObject("myToolboxSpecializedControls.Items3"))),
            ((object)(resources.GetObject("myToolboxSpecializedControls.Items4")))});
            this.myToolboxSpecializedControls.Location = new System.Drawing.Point(19, 183);
            this.myToolboxSpecializedControls.Name = "myToolboxSpecializedControls";
            this.myToolboxSpecializedControls.Size = new System.Drawing.Size(135, 40);
            this.myToolboxSpecializedControls.TabIndex = 16;
            this.myToolboxSpecializedControls.ToolboxType = ToolboxType.ACTNewFieldToolTypes;
            // 
            // myToolboxExistingField
            // 
            this.myToolboxExistingField.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.myToolboxExistingField.DesignerHost = null;
            this.myToolboxExistingField.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.myToolboxExistingField.FormattingEnabled = true;
            this.myToolboxExistingField.IntegralHeight = false;
            this.myToolboxExistingField.ItemHeight = 18;
            this.myToolboxExistingField.Items.AddRange(new object[] {
            ((object)(resources.GetObject("myToolboxExistingField.Items"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items1"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items2"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items3"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items4"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items5"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items6"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items7"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items8"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items9"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items10"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items11"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items12"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items13"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items14"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items15"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items16"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items17"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items18"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items19"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items20"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items21"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items22"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items23"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items24"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items25"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items26"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items27"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items28"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items29"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items30"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items31"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items32"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items33"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items34"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items35"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items36"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items37"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items38"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items39"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items40"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items41"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items42"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items43"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items44"))),
            ((object)(resources.GetObject("myToolboxExistingField.Items45")))});
            this.myToolboxExistingField.Location = new System.Drawing.Point(19, 3);
            this.myToolboxExistingField.Name = "myToolboxExistingField";
            this.myToolboxExistingField.Size = new System.Drawing.Size(135, 40);
            this.myToolboxExistingField.TabIndex = 1;
            this.myToolboxExistingField.ToolboxType = ToolboxType.ACTAvailableFieldToolTypes;
            // 
            // myToolboxCodeSnippets
            // 
            this.myToolboxCodeSnippets.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.myToolboxCodeSnippets.DesignerHost = null;
            this.myToolboxCodeSnippets.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.myToolboxCodeSnippets.FormattingEnabled = true;
            this.myToolboxCodeSnippets.IntegralHeight = false;
            this.myToolboxCodeSnippets.ItemHeight = 18;
            this.myToolboxCodeSnippets.Location = new System.Drawing.Point(164, 147);
            this.myToolboxCodeSnippets.Name = "myToolboxCodeSnippets";
            this.myToolboxCodeSnippets.Size = new System.Drawing.Size(101, 40);
            this.myToolboxCodeSnippets.TabIndex = 15;
            this.myToolboxCodeSnippets.ToolboxType = ToolboxType.ACTNewFieldToolTypes;
            // 
            // myToolboxParentLists
            // 
            this.myToolboxParentLists.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.myToolboxParentLists.DesignerHost = null;
            this.myToolboxParentLists.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.myToolboxParentLists.FormattingEnabled = true;
            this.myToolboxParentLists.IntegralHeight = false;
            this.myToolboxParentLists.ItemHeight = 18;
            this.myToolboxParentLists.Items.AddRange(new object[] {
            ((object)(resources.GetObject("myToolboxParentLists.Items"))),
            ((object)(resources.GetObject("myToolboxParentLists.Items1"))),
            ((object)(resources.GetObject("myToolboxParentLists.Items2"))),
            ((object)(resources.GetObject("myToolboxParentLists.Items3"))),
            ((object)(resources.GetObject("myToolboxParentLists.Items4")))});
            this.myToolboxParentLists.Location = new System.Drawing.Point(19, 137);
            this.myToolboxParentLists.Name = "myToolboxParentLists";
            this.myToolboxParentLists.Size = new System.Drawing.Size(135, 40);
            this.myToolboxParentLists.TabIndex = 1;
            this.myToolboxParentLists.ToolboxType = ToolboxType.ACTNewFieldToolTypes;
            // 
            // myToolboxChildLists
            // 
            this.myToolboxChildLists.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.myToolboxChildLists.DesignerHost = null;
            this.myToolboxChildLists.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.myToolboxChildLists.FormattingEnabled = true;
            this.myToolboxChildLists.IntegralHeight = false;
            this.myToolboxChildLists.ItemHeight = 18;
            this.myToolboxChildLists.Items.AddRange(new object[] {
            ((object)(resources.GetObject("myToolboxChildLists.Items"))),
            ((object)(resources.GetObject("myToolboxChildLists.Items1"))),
            ((object)(resources.GetObject("myToolboxChildLists.Items2"))),
            ((object)(resources.GetObject("myToolboxChildLists.Items3"))),
            ((object)(resources.GetObject("myToolboxChildLists.Items4")))});
            this.myToolboxChildLists.Location = new System.Drawing.Point(19, 92);
            this.myToolboxChildLists.Name = "myToolboxChildLists";
            this.myToolboxChildLists.Size = new System.Drawing.Size(135, 40);
            this.myToolboxChildLists.TabIndex = 1;
            this.myToolboxChildLists.ToolboxType = ToolboxType.windowsFormsContainerTypes;
            // 
            // myToolboxNewFields
            // 
            this.myToolboxNewFields.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.myToolboxNewFields.DesignerHost = null;
            this.myToolboxNewFields.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.myToolboxNewFields.FormattingEnabled = true;
            this.myToolboxNewFields.IntegralHeight = false;
            this.myToolboxNewFields.ItemHeight = 18;
            this.myToolboxNewFields.Items.AddRange(new object[] {
            ((object)(resources.GetObject("myToolboxNewFields.Items"))),
            ((object)(resources.GetObject("myToolboxNewFields.Items1"))),
            ((object)(resources.GetObject("myToolboxNewFields.Items2"))),
            ((object)(resources.GetObject("myToolboxNewFields.Items3"))),
            ((object)(resources.GetObject("myToolboxNewFields.Items4")))});
            this.myToolboxNewFields.Location = new System.Drawing.Point(19, 47);
            this.myToolboxNewFields.Name = "myToolboxNewFields";
            this.myToolboxNewFields.Size = new System.Drawing.Size(135, 40);
            this.myToolboxNewFields.TabIndex = 2;
            this.myToolboxNewFields.ToolboxType = ToolboxType.ACTNewFieldToolTypes;
            // 
            // uiPanelProperties
            // 
            this.uiPanelProperties.ActiveCaptionFormatStyle.BackColor = System.Drawing.SystemColors.GradientInactiveCaption;
            this.uiPanelProperties.ActiveCaptionFormatStyle.ForeColor = System.Drawing.Color.Black;
            this.uiPanelProperties.AllowResize = Janus.Windows.UI.InheritableBoolean.True;
            this.uiPanelProperties.BackColor = System.Drawing.Color.White;
            this.uiPanelProperties.CaptionFormatStyle.BackColor = System.Drawing.SystemColors.GradientInactiveCaption;
            this.uiPanelProperties.CaptionFormatStyle.FontSize = 10F;
            this.uiPanelProperties.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(64)))), ((int)(((byte)(64)))), ((int)(((byte)(64)))));
            this.uiPanelProperties.CaptionHeight = 28;
            this.uiPanelProperties.FloatingLocation = new System.Drawing.Point(2299, 572);
            this.uiPanelProperties.ImageKey = "panel_Priorities.bmp";
            this.uiPanelProperties.InnerContainer = this.uiPanelPropertiesContainer;
            this.uiPanelProperties.Location = new System.Drawing.Point(0, 280);
            this.uiPanelProperties.Name = "uiPanelProperties";
            this.uiPanelProperties.Size = new System.Drawing.Size(286, 368);
            this.uiPanelProperties.TabIndex = 4;
            this.uiPanelProperties.Text = "Properties";
            this.uiPanelProperties.Visible = false;
            // 
            // uiPanelPropertiesContainer
            // 
            this.uiPanelPropertiesContainer.Controls.Add(this.panel3);
            this.uiPanelPropertiesContainer.Controls.Add(this.pnlPropertiesTop);
            this.uiPanelPropertiesContainer.Location = new System.Drawing.Point(1, 28);
            this.uiPanelPropertiesContainer.Name = "uiPanelPropertiesContainer";
            this.uiPanelPropertiesContainer.Size = new System.Drawing.Size(284, 339);
            this.uiPanelPropertiesContainer.TabIndex = 0;
            // 
            // panel3
            // 
            this.panel3.Controls.Add(this.PropertiesQuick1);
            this.panel3.Controls.Add(this.propertyGrid1);
            this.panel3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel3.Location = new System.Drawing.Point(0, 46);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(284, 293);
            this.panel3.TabIndex = 18;
            // 
            // PropertiesQuick1
            // 
            this.PropertiesQuick1.BackColor = System.Drawing.Color.White;
            this.PropertiesQuick1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.PropertiesQuick1.comps = null;
            this.PropertiesQuick1.Location = new System.Drawing.Point(28, 357);
            this.PropertiesQuick1.Name = "PropertiesQuick1";
            this.PropertiesQuick1.Size = new System.Drawing.Size(237, 190);
            this.PropertiesQuick1.TabIndex = 0;
            // 
            // pnlPropertiesTop
            // 
            this.pnlPropertiesTop.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(220)))), ((int)(((byte)(230)))), ((int)(((byte)(240)))));
            this.pnlPropertiesTop.Controls.Add(this.tsPropertiesQuick);
            this.pnlPropertiesTop.Controls.Add(this.cboControlsOnDesigner);
            this.pnlPropertiesTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlPropertiesTop.Location = new System.Drawing.Point(0, 0);
            this.pnlPropertiesTop.Name = "pnlPropertiesTop";
            this.pnlPropertiesTop.Size = new System.Drawing.Size(284, 46);
            this.pnlPropertiesTop.TabIndex = 17;
            // 
            // tsPropertiesQuick
            // 
            this.tsPropertiesQuick.AllowMerge = false;
            this.tsPropertiesQuick.AutoSize = false;
            this.tsPropertiesQuick.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.tsPropertiesQuick.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsProperties,
            this.tsPropertiesNet});
            this.tsPropertiesQuick.Location = new System.Drawing.Point(0, 0);
            this.tsPropertiesQuick.Name = "tsPropertiesQuick";
            this.tsPropertiesQuick.RenderMode = System.Windows.Forms.ToolStripRenderMode.System;
            this.tsPropertiesQuick.Size = new System.Drawing.Size(284, 28);
            this.tsPropertiesQuick.TabIndex = 26;
            this.tsPropertiesQuick.Text = "toolStrip3";
            // 
            // tsProperties
            // 
            this.tsProperties.Image = ((System.Drawing.Image)(resources.GetObject("tsProperties.Image")));
            this.tsProperties.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsProperties.Name = "tsProperties";
            this.tsProperties.Size = new System.Drawing.Size(114, 25);
            this.tsProperties.Text = "Quick Properties";
            this.tsProperties.Click += new System.EventHandler(this.tsProperties_Click);
            // 
            // tsPropertiesNet
            // 
            this.tsPropertiesNet.Image = ((System.Drawing.Image)(resources.GetObject("tsPropertiesNet.Image")));
            this.tsPropertiesNet.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsPropertiesNet.Name = "tsPropertiesNet";
            this.tsPropertiesNet.Size = new System.Drawing.Size(97, 25);
            this.tsPropertiesNet.Text = "All Properties";
            this.tsPropertiesNet.Click += new System.EventHandler(this.tsPropertiesNet_Click);
            // 
            // cboControlsOnDesigner
            // 
            this.cboControlsOnDesigner.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.cboControlsOnDesigner.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboControlsOnDesigner.FormattingEnabled = true;
            this.cboControlsOnDesigner.Items.AddRange(new object[] {
            "Quick Properties",
            "ACT! Properties",
            ".NET Properties"});
            this.cboControlsOnDesigner.Location = new System.Drawing.Point(0, 25);
            this.cboControlsOnDesigner.Name = "cboControlsOnDesigner";
            this.cboControlsOnDesigner.Size = new System.Drawing.Size(284, 21);
            this.cboControlsOnDesigner.TabIndex = 25;
            this.cboControlsOnDesigner.SelectedIndexChanged += new System.EventHandler(this.cboControlsOnDesigner_SelectedIndexChanged);
            // 
            // uiPanelOutput
            // 
            this.uiPanelOutput.Closed = true;
            this.uiPanelOutput.FloatingLocation = new System.Drawing.Point(259, 199);
            this.uiPanelOutput.InnerContainer = this.uiPanelOutputContainer;
            this.uiPanelOutput.Location = new System.Drawing.Point(3, 439);
            this.uiPanelOutput.Name = "uiPanelOutput";
            this.uiPanelOutput.Padding = new System.Windows.Forms.Padding(0, 10, 0, 0);
            this.uiPanelOutput.Size = new System.Drawing.Size(584, 147);
            this.uiPanelOutput.TabIndex = 4;
            this.uiPanelOutput.Text = "Output";
            // 
            // uiPanelOutputContainer
            // 
            this.uiPanelOutputContainer.Controls.Add(this.OutputWindow);
            this.uiPanelOutputContainer.Location = new System.Drawing.Point(0, 0);
            this.uiPanelOutputContainer.Name = "uiPanelOutputContainer";
            this.uiPanelOutputContainer.Size = new System.Drawing.Size(584, 147);
            this.uiPanelOutputContainer.TabIndex = 0;
            // 
            // OutputWindow
            // 
            this.OutputWindow.Dock = System.Windows.Forms.DockStyle.Fill;
            this.OutputWindow.Location = new System.Drawing.Point(0, 0);
            this.OutputWindow.Name = "OutputWindow";
            this.OutputWindow.Size = new System.Drawing.Size(584, 147);
            this.OutputWindow.TabIndex = 0;
            // 
            // uiPanelSolution
            // 
            this.uiPanelSolution.Closed = true;
            this.uiPanelSolution.ImageIndex = 27;
            this.uiPanelSolution.InnerContainer = this.uiPanelSolutionContainer;
            this.uiPanelSolution.Location = new System.Drawing.Point(2, 0);
            this.uiPanelSolution.Name = "uiPanelSolution";
            this.uiPanelSolution.Size = new System.Drawing.Size(287, 813);
            this.uiPanelSolution.TabIndex = 4;
            this.uiPanelSolution.Text = "Solution Explorer";
            // 
            // uiPanelSolutionContainer
            // 
            this.uiPanelSolutionContainer.Controls.Add(this.solutionExplorer1);
            this.uiPanelSolutionContainer.Location = new System.Drawing.Point(0, 0);
            this.uiPanelSolutionContainer.Name = "uiPanelSolutionContainer";
            this.uiPanelSolutionContainer.Size = new System.Drawing.Size(287, 813);
            this.uiPanelSolutionContainer.TabIndex = 0;
            // 
            // solutionExplorer1
            // 
            this.solutionExplorer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.solutionExplorer1.Location = new System.Drawing.Point(0, 0);
            this.solutionExplorer1.Name = "solutionExplorer1";
            this.solutionExplorer1.Size = new System.Drawing.Size(287, 813);
            this.solutionExplorer1.TabIndex = 0;
            // 
            // uiPanelExplorer
            // 
            this.uiPanelExplorer.Closed = true;
            this.uiPanelExplorer.InnerContainer = this.uiPanelExplorerContainer;
            this.uiPanelExplorer.Location = new System.Drawing.Point(280, 583);
            this.uiPanelExplorer.Name = "uiPanelExplorer";
            this.uiPanelExplorer.Size = new System.Drawing.Size(609, 169);
            this.uiPanelExplorer.TabIndex = 4;
            this.uiPanelExplorer.Text = "Form Explorer";
            // 
            // uiPanelExplorerContainer
            // 
            this.uiPanelExplorerContainer.Location = new System.Drawing.Point(0, 0);
            this.uiPanelExplorerContainer.Name = "uiPanelExplorerContainer";
            this.uiPanelExplorerContainer.Size = new System.Drawing.Size(609, 169);
            this.uiPanelExplorerContainer.TabIndex = 0;
            // 
            // uiPanelMathFunctions
            // 
            this.uiPanelMathFunctions.ActiveCaptionFormatStyle.ForeColor = System.Drawing.Color.Black;
            this.uiPanelMathFunctions.FloatingLocation = new System.Drawing.Point(-704, 498);
            this.uiPanelMathFunctions.ImageKey = "Math.bmp";
            this.uiPanelMathFunctions.InnerContainer = this.uiPanelMathContainer;
            this.uiPanelMathFunctions.Location = new System.Drawing.Point(290, 556);
            this.uiPanelMathFunctions.Name = "uiPanelMathFunctions";
            this.uiPanelMathFunctions.Size = new System.Drawing.Size(874, 175);
            this.uiPanelMathFunctions.TabIndex = 4;
            this.uiPanelMathFunctions.Text = "Math Functions";
            // 
            // uiPanelMathContainer
            // 
            this.uiPanelMathContainer.Controls.Add(this.GridEX_Functions);
            this.uiPanelMathContainer.Controls.Add(this.Panel1);
            this.uiPanelMathContainer.Location = new System.Drawing.Point(1, 27);
            this.uiPanelMathContainer.Name = "uiPanelMathContainer";
            this.uiPanelMathContainer.Size = new System.Drawing.Size(872, 147);
            this.uiPanelMathContainer.TabIndex = 0;
            // 
            // Panel1
            // 
            this.Panel1.Controls.Add(this.UiBtnColors);
            this.Panel1.Controls.Add(this.UiBtnDelete);
            this.Panel1.Controls.Add(this.UiBtnNew);
            this.Panel1.Controls.Add(this.UiBtnEdit);
            this.Panel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.Panel1.Location = new System.Drawing.Point(0, 0);
            this.Panel1.Name = "Panel1";
            this.Panel1.Size = new System.Drawing.Size(872, 32);
            this.Panel1.TabIndex = 2;
            // 
            // UiBtnColors
            // 
            this.UiBtnColors.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.UiBtnColors.Enabled = false;
            this.UiBtnColors.Font = new System.Drawing.Font("Verdana", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.UiBtnColors.Location = new System.Drawing.Point(599, 5);
            this.UiBtnColors.Name = "UiBtnColors";
            this.UiBtnColors.Size = new System.Drawing.Size(120, 24);
            this.UiBtnColors.TabIndex = 8;
            this.UiBtnColors.Text = "Formula Colors";
            this.UiBtnColors.Visible = false;
            this.UiBtnColors.Click += new System.EventHandler(this.UiBtnColors_Click);
            // 
            // UiBtnDelete
            // 
            this.UiBtnDelete.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.UiBtnDelete.Font = new System.Drawing.Font("Verdana", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.UiBtnDelete.Location = new System.Drawing.Point(184, 4);
            this.UiBtnDelete.Name = "UiBtnDelete";
            this.UiBtnDelete.Size = new System.Drawing.Size(80, 24);
            this.UiBtnDelete.TabIndex = 5;
            this.UiBtnDelete.Text = "Delete";
            this.UiBtnDelete.Click += new System.EventHandler(this.UiBtnDelete_Click);
            // 
            // UiBtnNew
            // 
            this.UiBtnNew.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.UiBtnNew.Font = new System.Drawing.Font("Verdana", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.UiBtnNew.Location = new System.Drawing.Point(8, 4);
            this.UiBtnNew.Name = "UiBtnNew";
            this.UiBtnNew.Size = new System.Drawing.Size(80, 24);
            this.UiBtnNew.TabIndex = 4;
            this.UiBtnNew.Text = "&New";
            this.UiBtnNew.Click += new System.EventHandler(this.UiBtnNew_Click);
            // 
            // UiBtnEdit
            // 
            this.UiBtnEdit.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.UiBtnEdit.Font = new System.Drawing.Font("Verdana", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.UiBtnEdit.Location = new System.Drawing.Point(96, 4);
            this.UiBtnEdit.Name = "UiBtnEdit";
            this.UiBtnEdit.Size = new System.Drawing.Size(80, 24);
            this.UiBtnEdit.TabIndex = 3;
            this.UiBtnEdit.Text = "&Modify";
            this.UiBtnEdit.Click += new System.EventHandler(this.UiBtnEdit_Click);
            // 
            // uiPanelCodeSnippets
            // 
            this.uiPanelCodeSnippets.Closed = true;
            this.uiPanelCodeSnippets.ImageKey = "Run.bmp";
            this.uiPanelCodeSnippets.InnerContainer = this.uiPanelCodeSnippetsContainer;
            this.uiPanelCodeSnippets.Location = new System.Drawing.Point(280, 299);
            this.uiPanelCodeSnippets.Name = "uiPanelCodeSnippets";
            this.uiPanelCodeSnippets.Size = new System.Drawing.Size(609, 200);
            this.uiPanelCodeSnippets.TabIndex = 4;
            this.uiPanelCodeSnippets.Text = "Code Snippets";
            this.uiPanelCodeSnippets.Visible = false;
            // 
            // uiPanelCodeSnippetsContainer
            // 
            this.uiPanelCodeSnippetsContainer.Controls.Add(this.uiTab1);
            this.uiPanelCodeSnippetsContainer.Location = new System.Drawing.Point(0, 0);
            this.uiPanelCodeSnippetsContainer.Name = "uiPanelCodeSnippetsContainer";
            this.uiPanelCodeSnippetsContainer.Size = new System.Drawing.Size(609, 200);
            this.uiPanelCodeSnippetsContainer.TabIndex = 0;
            // 
            // uiTab1
            // 
            this.uiTab1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.uiTab1.FirstTabOffset = 3;
            this.uiTab1.ImageList = this.smallImageList;
            this.uiTab1.Location = new System.Drawing.Point(0, 0);
            this.uiTab1.Name = "uiTab1";
            this.uiTab1.Size = new System.Drawing.Size(609, 200);
            this.uiTab1.TabIndex = 0;
            this.uiTab1.TabPages.AddRange(new Janus.Windows.UI.Tab.UITabPage[] {
            this.uiTabFormOpen,
            this.uiTabFormClose,
            this.uiTabBeforeSave,
            this.uiTabAfterSave,
            this.uiTabBeforeDelete});
            // 
            // uiTabFormOpen
            // 
            this.uiTabFormOpen.Controls.Add(this.richTextBox1);
            this.uiTabFormOpen.ImageKey = "Run.bmp";
            this.uiTabFormOpen.Location = new System.Drawing.Point(1, 23);
            this.uiTabFormOpen.Name = "uiTabFormOpen";
            this.uiTabFormOpen.Size = new System.Drawing.Size(605, 174);
            this.uiTabFormOpen.TabStop = true;
            this.uiTabFormOpen.Text = "Form Open";
            // 
            // richTextBox1
            // 
            this.richTextBox1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.richTextBox1.Location = new System.Drawing.Point(0, 0);
            this.richTextBox1.Name = "richTextBox1";
            this.richTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedHorizontal;
            this.richTextBox1.Size = new System.Drawing.Size(605, 174);
            this.richTextBox1.TabIndex = 0;
            this.richTextBox1.Text = resources.GetString("richTextBox1.Text");
            // 
            // uiTabFormClose
            // 
            this.uiTabFormClose.Controls.Add(this.richTextBox2);
            this.uiTabFormClose.ImageKey = "Run.bmp";
            this.uiTabFormClose.Location = new System.Drawing.Point(1, 23);
            this.uiTabFormClose.Name = "uiTabFormClose";
            this.uiTabFormClose.Size = new System.Drawing.Size(603, 148);
            this.uiTabFormClose.TabStop = true;
            this.uiTabFormClose.Text = "Form Close";
            // 
            // richTextBox2
            // 
            this.richTextBox2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.richTextBox2.Location = new System.Drawing.Point(0, 0);
            this.richTextBox2.Name = "richTextBox2";
            this.richTextBox2.Size = new System.Drawing.Size(603, 148);
            this.richTextBox2.TabIndex = 1;
            this.richTextBox2.Text = resources.GetString("richTextBox2.Text");
            // 
            // uiTabBeforeSave
            // 
            this.uiTabBeforeSave.Controls.Add(this.richTextBox3);
            this.uiTabBeforeSave.ImageKey = "Run.bmp";
            this.uiTabBeforeSave.Location = new System.Drawing.Point(1, 23);
            this.uiTabBeforeSave.Name = "uiTabBeforeSave";
            this.uiTabBeforeSave.Size = new System.Drawing.Size(603, 148);
            this.uiTabBeforeSave.TabStop = true;
            this.uiTabBeforeSave.Text = "Before Save";
            // 
            // richTextBox3
            // 
            this.richTextBox3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.richTextBox3.Location = new System.Drawing.Point(0, 0);
            this.richTextBox3.Name = "richTextBox3";
            this.richTextBox3.Size = new System.Drawing.Size(603, 148);
            this.richTextBox3.TabIndex = 1;
            this.richTextBox3.Text = resources.GetString("richTextBox3.Text");
            // 
            // uiTabAfterSave
            // 
            this.uiTabAfterSave.Controls.Add(this.richTextBox4);
            this.uiTabAfterSave.ImageKey = "Run.bmp";
            this.uiTabAfterSave.Location = new System.Drawing.Point(1, 23);
            this.uiTabAfterSave.Name = "uiTabAfterSave";
            this.uiTabAfterSave.Size = new System.Drawing.Size(603, 148);
            this.uiTabAfterSave.TabStop = true;
            this.uiTabAfterSave.Text = "After Save";
            // 
            // richTextBox4
            // 
            this.richTextBox4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.richTextBox4.Location = new System.Drawing.Point(0, 0);
            this.richTextBox4.Name = "richTextBox4";
            this.richTextBox4.Size = new System.Drawing.Size(603, 148);
            this.richTextBox4.TabIndex = 1;
            this.richTextBox4.Text = resources.GetString("richTextBox4.Text");
            // 
            // uiTabBeforeDelete
            // 
            this.uiTabBeforeDelete.Controls.Add(this.richTextBox5);
            this.uiTabBeforeDelete.ImageKey = "Run.bmp";
            this.uiTabBeforeDelete.Location = new System.Drawing.Point(1, 23);
            this.uiTabBeforeDelete.Name = "uiTabBeforeDelete";
            this.uiTabBeforeDelete.Size = new System.Drawing.Size(603, 148);
            this.uiTabBeforeDelete.TabStop = true;
            this.uiTabBeforeDelete.Text = "Before Delete";
            // 
            // richTextBox5
            // 
            this.richTextBox5.Dock = System.Windows.Forms.DockStyle.Fill;
            this.richTextBox5.Location = new System.Drawing.Point(0, 0);
            this.richTextBox5.Name = "richTextBox5";
            this.richTextBox5.Size = new System.Drawing.Size(603, 148);
            this.richTextBox5.TabIndex = 1;
            this.richTextBox5.Text = resources.GetString("richTextBox5.Text");
            // 
            // tabControl2
            // 
            this.tabControl2.AllowDrop = true;
            this.tabControl2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tabControl2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.tabControl2.Location = new System.Drawing.Point(0, 25);
            this.tabControl2.Name = "tabControl2";
            this.tabControl2.SelectedIndex = 0;
            this.tabControl2.ShowTabs = true;
            this.tabControl2.Size = new System.Drawing.Size(874, 448);
            this.tabControl2.TabIndex = 6;
            // 
            // uiPanel0Container
            // 
            this.uiPanel0Container.Controls.Add(this.toolbox3);
            this.uiPanel0Container.Location = new System.Drawing.Point(0, 0);
            this.uiPanel0Container.Name = "uiPanel0Container";
            this.uiPanel0Container.Size = new System.Drawing.Size(283, 638);
            this.uiPanel0Container.TabIndex = 0;
            // 
            // toolbox3
            // 
            this.toolbox3.DesignerHost = null;
            this.toolbox3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.toolbox3.FilePath = null;
            this.toolbox3.Location = new System.Drawing.Point(0, 0);
            this.toolbox3.Name = "toolbox3";
            this.toolbox3.SelectedCategory = null;
            this.toolbox3.Size = new System.Drawing.Size(283, 638);
            this.toolbox3.TabIndex = 2;
            // 
            // myToolboxCustom
            // 
            this.myToolboxCustom.DesignerHost = null;
            this.myToolboxCustom.Dock = System.Windows.Forms.DockStyle.Fill;
            this.myToolboxCustom.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.myToolboxCustom.FormattingEnabled = true;
            this.myToolboxCustom.ItemHeight = 18;
            this.myToolboxCustom.Items.AddRange(new object[] {
            ((object)(resources.GetObject("myToolboxCustom.Items"))),
            ((object)(resources.GetObject("myToolboxCustom.Items1"))),
            ((object)(resources.GetObject("myToolboxCustom.Items2"))),
            ((object)(resources.GetObject("myToolboxCustom.Items3"))),
            ((object)(resources.GetObject("myToolboxCustom.Items4")))});
            this.myToolboxCustom.Location = new System.Drawing.Point(0, 0);
            this.myToolboxCustom.Name = "myToolboxCustom";
            this.myToolboxCustom.Size = new System.Drawing.Size(360, 256);
            this.myToolboxCustom.TabIndex = 2;
            this.myToolboxCustom.ToolboxType = ToolboxType.ACTNewFieldToolTypes;
            // 
            // uiPanel0
            // 
            this.uiPanel0.Location = new System.Drawing.Point(0, 5);
            this.uiPanel0.Name = "uiPanel0";
            this.uiPanel0.Size = new System.Drawing.Size(200, 257);
            this.uiPanel0.TabIndex = 4;
            this.uiPanel0.Text = "Panel 0";
            // 
            // uiPanel1
            // 
            this.uiPanel1.Location = new System.Drawing.Point(0, 5);
            this.uiPanel1.Name = "uiPanel1";
            this.uiPanel1.Size = new System.Drawing.Size(200, 257);
            this.uiPanel1.TabIndex = 4;
            this.uiPanel1.Text = "Panel 1";
            // 
            // uiPanel2
            // 
            this.uiPanel2.Location = new System.Drawing.Point(0, 5);
            this.uiPanel2.Name = "uiPanel2";
            this.uiPanel2.Size = new System.Drawing.Size(200, 257);
            this.uiPanel2.TabIndex = 4;
            this.uiPanel2.Text = "Panel 2";
            // 
            // pnlTabbedHostSurface
            // 
            this.pnlTabbedHostSurface.Controls.Add(this.tabControl2);
            this.pnlTabbedHostSurface.Controls.Add(this.toolStrip1);
            this.pnlTabbedHostSurface.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlTabbedHostSurface.Location = new System.Drawing.Point(290, 83);
            this.pnlTabbedHostSurface.Name = "pnlTabbedHostSurface";
            this.pnlTabbedHostSurface.Size = new System.Drawing.Size(874, 473);
            this.pnlTabbedHostSurface.TabIndex = 8;
            // 
            // toolStrip1
            // 
            this.toolStrip1.BackColor = System.Drawing.SystemColors.Control;
            this.toolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.toolStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsbEditAlignLefts,
            this.tsbEditAlignCenters,
            this.tsbEditAlignRights,
            this.toolStripSeparator1,
            this.tsbEditAlignTops,
            this.tsbEditAlignMiddles,
            this.tsbEditAlignBottoms,
            this.toolStripSeparator2,
            this.tsbSizeToControlWidth,
            this.tsbSizeToControlHeight,
            this.tsbSizeToControl,
            this.toolStripSeparator3,
            this.tsbHorizSpaceMakeEqual,
            this.tsbHorizSpaceIncrease,
            this.tsbHorizSpaceDecrease,
            this.tsbHorizSpaceConcatenate,
            this.toolStripSeparator4,
            this.tsbVertSpaceMakeEqual,
            this.tsbVertSpaceIncrease,
            this.tsbVertSpaceDecrease,
            this.tsbVertSpaceConcatenate,
            this.toolStripSeparator5,
            this.tsbCenterVertically,
            this.tsbCenterHorizontally,
            this.toolStripSeparator6,
            this.tsbBringToFront,
            this.tsbSendToBack,
            this.toolStripSeparator7,
            this.tsbSendTabOrder});
            this.toolStrip1.Location = new System.Drawing.Point(0, 0);
            this.toolStrip1.Name = "toolStrip1";
            this.toolStrip1.Size = new System.Drawing.Size(874, 25);
            this.toolStrip1.TabIndex = 11;
            this.toolStrip1.Text = "Layout Toolstrip";
            // 
            // tsbEditAlignLefts
            // 
            this.tsbEditAlignLefts.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbEditAlignLefts.Image = ((System.Drawing.Image)(resources.GetObject("tsbEditAlignLefts.Image")));
            this.tsbEditAlignLefts.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbEditAlignLefts.Name = "tsbEditAlignLefts";
            this.tsbEditAlignLefts.Size = new System.Drawing.Size(23, 22);
            this.tsbEditAlignLefts.Text = "Align Lefts";
            this.tsbEditAlignLefts.Click += new System.EventHandler(this.tsbEditAlignLefts_Click);
            // 
            // tsbEditAlignCenters
            // 
            this.tsbEditAlignCenters.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbEditAlignCenters.Image = ((System.Drawing.Image)(resources.GetObject("tsbEditAlignCenters.Image")));
            this.tsbEditAlignCenters.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbEditAlignCenters.Name = "tsbEditAlignCenters";
            this.tsbEditAlignCenters.Size = new System.Drawing.Size(23, 22);
            this.tsbEditAlignCenters.Text = "Align Centers";
            this.tsbEditAlignCenters.Click += new System.EventHandler(this.tsbEditAlignCenters_Click);
            // 
            // tsbEditAlignRights
            // 
            this.tsbEditAlignRights.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbEditAlignRights.Image = ((System.Drawing.Image)(resources.GetObject("tsbEditAlignRights.Image")));
            this.tsbEditAlignRights.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbEditAlignRights.Name = "tsbEditAlignRights";
            this.tsbEditAlignRights.Size = new System.Drawing.Size(23, 22);
            this.tsbEditAlignRights.Text = "Align Rights";
            this.tsbEditAlignRights.Click += new System.EventHandler(this.tsbEditAlignRights_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(6, 25);
            // 
            // tsbEditAlignTops
            // 
            this.tsbEditAlignTops.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbEditAlignTops.Image = ((System.Drawing.Image)(resources.GetObject("tsbEditAlignTops.Image")));
            this.tsbEditAlignTops.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbEditAlignTops.Name = "tsbEditAlignTops";
            this.tsbEditAlignTops.Size = new System.Drawing.Size(23, 22);
            this.tsbEditAlignTops.Text = "Align Tops";
            this.tsbEditAlignTops.Click += new System.EventHandler(this.tsbEditAlignTops_Click);
            // 
            // tsbEditAlignMiddles
            // 
            this.tsbEditAlignMiddles.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbEditAlignMiddles.Image = ((System.Drawing.Image)(resources.GetObject("tsbEditAlignMiddles.Image")));
            this.tsbEditAlignMiddles.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbEditAlignMiddles.Name = "tsbEditAlignMiddles";
            this.tsbEditAlignMiddles.Size = new System.Drawing.Size(23, 22);
            this.tsbEditAlignMiddles.Text = "Align Middles";
            this.tsbEditAlignMiddles.Click += new System.EventHandler(this.tsbEditAlignMiddles_Click);
            // 
            // tsbEditAlignBottoms
            // 
            this.tsbEditAlignBottoms.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbEditAlignBottoms.Image = ((System.Drawing.Image)(resources.GetObject("tsbEditAlignBottoms.Image")));
            this.tsbEditAlignBottoms.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbEditAlignBottoms.Name = "tsbEditAlignBottoms";
            this.tsbEditAlignBottoms.Size = new System.Drawing.Size(23, 22);
            this.tsbEditAlignBottoms.Text = "Align Bottoms";
            this.tsbEditAlignBottoms.Click += new System.EventHandler(this.tsbEditAlignBottoms_Click);
            // 
            // toolStripSeparator2
            // 
            this.toolStripSeparator2.Name = "toolStripSeparator2";
            this.toolStripSeparator2.Size = new System.Drawing.Size(6, 25);
            // 
            // tsbSizeToControlWidth
            // 
            this.tsbSizeToControlWidth.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbSizeToControlWidth.Image = ((System.Drawing.Image)(resources.GetObject("tsbSizeToControlWidth.Image")));
            this.tsbSizeToControlWidth.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbSizeToControlWidth.Name = "tsbSizeToControlWidth";
            this.tsbSizeToControlWidth.Size = new System.Drawing.Size(23, 22);
            this.tsbSizeToControlWidth.Text = "Size To Control Width";
            this.tsbSizeToControlWidth.Click += new System.EventHandler(this.tsbSizeToControlWidth_Click);
            // 
            // tsbSizeToControlHeight
            // 
            this.tsbSizeToControlHeight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbSizeToControlHeight.Image = ((System.Drawing.Image)(resources.GetObject("tsbSizeToControlHeight.Image")));
            this.tsbSizeToControlHeight.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbSizeToControlHeight.Name = "tsbSizeToControlHeight";
            this.tsbSizeToControlHeight.Size = new System.Drawing.Size(23, 22);
            this.tsbSizeToControlHeight.Text = "Size To Control Height";
            this.tsbSizeToControlHeight.Click += new System.EventHandler(this.tsbSizeToControlHeight_Click);
            // 
            // tsbSizeToControl
            // 
            this.tsbSizeToControl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbSizeToControl.Image = ((System.Drawing.Image)(resources.GetObject("tsbSizeToControl.Image")));
            this.tsbSizeToControl.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbSizeToControl.Name = "tsbSizeToControl";
            this.tsbSizeToControl.Size = new System.Drawing.Size(23, 22);
            this.tsbSizeToControl.Text = "Size To Control";
            this.tsbSizeToControl.Click += new System.EventHandler(this.tsbSizeToControl_Click);
            // 
            // toolStripSeparator3
            // 
            this.toolStripSeparator3.Name = "toolStripSeparator3";
            this.toolStripSeparator3.Size = new System.Drawing.Size(6, 25);
            // 
            // tsbHorizSpaceMakeEqual
            // 
            this.tsbHorizSpaceMakeEqual.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbHorizSpaceMakeEqual.Image = ((System.Drawing.Image)(resources.GetObject("tsbHorizSpaceMakeEqual.Image")));
            this.tsbHorizSpaceMakeEqual.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbHorizSpaceMakeEqual.Name = "tsbHorizSpaceMakeEqual";
            this.tsbHorizSpaceMakeEqual.Size = new System.Drawing.Size(23, 22);
            this.tsbHorizSpaceMakeEqual.Text = "Horiz Space Make Equal";
            this.tsbHorizSpaceMakeEqual.Click += new System.EventHandler(this.tsbHorizSpaceMakeEqual_Click);
            // 
            // tsbHorizSpaceIncrease
            // 
            this.tsbHorizSpaceIncrease.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbHorizSpaceIncrease.Image = ((System.Drawing.Image)(resources.GetObject("tsbHorizSpaceIncrease.Image")));
            this.tsbHorizSpaceIncrease.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbHorizSpaceIncrease.Name = "tsbHorizSpaceIncrease";
            this.tsbHorizSpaceIncrease.Size = new System.Drawing.Size(23, 22);
            this.tsbHorizSpaceIncrease.Text = "Horiz Space Increase";
            this.tsbHorizSpaceIncrease.Click += new System.EventHandler(this.tsbHorizSpaceIncrease_Click);
            // 
            // tsbHorizSpaceDecrease
            // 
            this.tsbHorizSpaceDecrease.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbHorizSpaceDecrease.Image = ((System.Drawing.Image)(resources.GetObject("tsbHorizSpaceDecrease.Image")));
            this.tsbHorizSpaceDecrease.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbHorizSpaceDecrease.Name = "tsbHorizSpaceDecrease";
            this.tsbHorizSpaceDecrease.Size = new System.Drawing.Size(23, 22);
            this.tsbHorizSpaceDecrease.Text = "Horiz Space Decrease";
            this.tsbHorizSpaceDecrease.Click += new System.EventHandler(this.tsbHorizSpaceDecrease_Click);
            // 
            // tsbHorizSpaceConcatenate
            // 
            this.tsbHorizSpaceConcatenate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbHorizSpaceConcatenate.Image = ((System.Drawing.Image)(resources.GetObject("tsbHorizSpaceConcatenate.Image")));
            this.tsbHorizSpaceConcatenate.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbHorizSpaceConcatenate.Name = "tsbHorizSpaceConcatenate";
            this.tsbHorizSpaceConcatenate.Size = new System.Drawing.Size(23, 22);
            this.tsbHorizSpaceConcatenate.Text = "Horiz Space Concatenate";
            this.tsbHorizSpaceConcatenate.Click += new System.EventHandler(this.tsbHorizSpaceConcatenate_Click);
            // 
            // toolStripSeparator4
            // 
            this.toolStripSeparator4.Name = "toolStripSeparator4";
            this.toolStripSeparator4.Size = new System.Drawing.Size(6, 25);
            // 
            // tsbVertSpaceMakeEqual
            // 
            this.tsbVertSpaceMakeEqual.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbVertSpaceMakeEqual.Image = ((System.Drawing.Image)(resources.GetObject("tsbVertSpaceMakeEqual.Image")));
            this.tsbVertSpaceMakeEqual.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbVertSpaceMakeEqual.Name = "tsbVertSpaceMakeEqual";
            this.tsbVertSpaceMakeEqual.Size = new System.Drawing.Size(23, 22);
            this.tsbVertSpaceMakeEqual.Text = "Vert Space Make Equal";
            this.tsbVertSpaceMakeEqual.Click += new System.EventHandler(this.tsbVertSpaceMakeEqual_Click);
            // 
            // tsbVertSpaceIncrease
            // 
            this.tsbVertSpaceIncrease.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbVertSpaceIncrease.Image = ((System.Drawing.Image)(resources.GetObject("tsbVertSpaceIncrease.Image")));
            this.tsbVertSpaceIncrease.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbVertSpaceIncrease.Name = "tsbVertSpaceIncrease";
            this.tsbVertSpaceIncrease.Size = new System.Drawing.Size(23, 22);
            this.tsbVertSpaceIncrease.Text = "Vert Space Increase";
            this.tsbVertSpaceIncrease.Click += new System.EventHandler(this.tsbVertSpaceIncrease_Click);
            // 
            // tsbVertSpaceDecrease
            // 
            this.tsbVertSpaceDecrease.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbVertSpaceDecrease.Image = ((System.Drawing.Image)(resources.GetObject("tsbVertSpaceDecrease.Image")));
            this.tsbVertSpaceDecrease.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbVertSpaceDecrease.Name = "tsbVertSpaceDecrease";
            this.tsbVertSpaceDecrease.Size = new System.Drawing.Size(23, 22);
            this.tsbVertSpaceDecrease.Text = "Vert Space Decrease";
            this.tsbVertSpaceDecrease.Click += new System.EventHandler(this.tsbVertSpaceDecrease_Click);
            // 
            // tsbVertSpaceConcatenate
            // 
            this.tsbVertSpaceConcatenate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbVertSpaceConcatenate.Image = ((System.Drawing.Image)(resources.GetObject("tsbVertSpaceConcatenate.Image")));
            this.tsbVertSpaceConcatenate.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbVertSpaceConcatenate.Name = "tsbVertSpaceConcatenate";
            this.tsbVertSpaceConcatenate.Size = new System.Drawing.Size(23, 22);
            this.tsbVertSpaceConcatenate.Text = "Vert Space Concatenate";
            this.tsbVertSpaceConcatenate.Click += new System.EventHandler(this.tsbVertSpaceConcatenate_Click);
            // 
            // toolStripSeparator5
            // 
            this.toolStripSeparator5.Name = "toolStripSeparator5";
            this.toolStripSeparator5.Size = new System.Drawing.Size(6, 25);
            // 
            // tsbCenterVertically
            // 
            this.tsbCenterVertically.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbCenterVertically.Image = ((System.Drawing.Image)(resources.GetObject("tsbCenterVertically.Image")));
            this.tsbCenterVertically.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbCenterVertically.Name = "tsbCenterVertically";
            this.tsbCenterVertically.Size = new System.Drawing.Size(23, 22);
            this.tsbCenterVertically.Text = "Center Vertically";
            this.tsbCenterVertically.Click += new System.EventHandler(this.tsbCenterVertically_Click);
            // 
            // tsbCenterHorizontally
            // 
            this.tsbCenterHorizontally.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbCenterHorizontally.Image = ((System.Drawing.Image)(resources.GetObject("tsbCenterHorizontally.Image")));
            this.tsbCenterHorizontally.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbCenterHorizontally.Name = "tsbCenterHorizontally";
            this.tsbCenterHorizontally.Size = new System.Drawing.Size(23, 22);
            this.tsbCenterHorizontally.Text = "Center Horizontally";
            this.tsbCenterHorizontally.Click += new System.EventHandler(this.tsbCenterHorizontally_Click);
            // 
            // toolStripSeparator6
            // 
            this.toolStripSeparator6.Name = "toolStripSeparator6";
            this.toolStripSeparator6.Size = new System.Drawing.Size(6, 25);
            // 
            // tsbBringToFront
            // 
            this.tsbBringToFront.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbBringToFront.Image = ((System.Drawing.Image)(resources.GetObject("tsbBringToFront.Image")));
            this.tsbBringToFront.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbBringToFront.Name = "tsbBringToFront";
            this.tsbBringToFront.Size = new System.Drawing.Size(23, 22);
            this.tsbBringToFront.Text = "Bring To Front";
            this.tsbBringToFront.Click += new System.EventHandler(this.tsbBringToFront_Click);
            // 
            // tsbSendToBack
            // 
            this.tsbSendToBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbSendToBack.Image = ((System.Drawing.Image)(resources.GetObject("tsbSendToBack.Image")));
            this.tsbSendToBack.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbSendToBack.Name = "tsbSendToBack";
            this.tsbSendToBack.Size = new System.Drawing.Size(23, 22);
            this.tsbSendToBack.Text = "Send To Back";
            this.tsbSendToBack.Click += new System.EventHandler(this.tsbSendToBack_Click);
            // 
            // toolStripSeparator7
            // 
            this.toolStripSeparator7.Name = "toolStripSeparator7";
            this.toolStripSeparator7.Size = new System.Drawing.Size(6, 25);
            // 
            // tsbSendTabOrder
            // 
            this.tsbSendTabOrder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsbSendTabOrder.Image = ((System.Drawing.Image)(resources.GetObject("tsbSendTabOrder.Image")));
            this.tsbSendTabOrder.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsbSendTabOrder.Name = "tsbSendTabOrder";
            this.tsbSendTabOrder.Size = new System.Drawing.Size(23, 22);
            this.tsbSendTabOrder.Text = "Show Tab Order";
            this.tsbSendTabOrder.Click += new System.EventHandler(this.tsbSendTabOrder_Click);
            // 
            // DesignerShell
            // 
            this.ClientSize = new System.Drawing.Size(1164, 731);
            this.Controls.Add(this.pnlTabbedHostSurface);
            this.Controls.Add(this.uiPanelCodeSnippets);
            this.Controls.Add(this.uiPanelMathFunctions);
            this.Controls.Add(this.uiPanelExplorer);
            this.Controls.Add(this.uiPanelSolution);
            this.Controls.Add(this.uiPanelOutput);
            this.Controls.Add(this.uiPanelGroup1);
            this.Controls.Add(this.TopRebar1);
            this.DoubleBuffered = true;
            this.Font = new System.Drawing.Font("Verdana", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MinimizeBox = false;
            this.Name = "DesignerShell";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Customized Form - Gallanex Toolkit";
            this.Load += new System.EventHandler(this.DesignerShell_Load);
            ((System.ComponentModel.ISupportInitialize)(this.BottomRebar1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiCommandManager1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiMenuBar)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiToolbar)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiToolbox)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.LeftRebar1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.RightRebar1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TopRebar1)).EndInit();
            this.TopRebar1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.GridEX_Functions)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelManager1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelGroup1)).EndInit();
            this.uiPanelGroup1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelToolbox)).EndInit();
            this.uiPanelToolbox.ResumeLayout(false);
            this.uiPanelInfoContainer.ResumeLayout(false);
            this.pnlToolbaxes.ResumeLayout(false);
            this.panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelProperties)).EndInit();
            this.uiPanelProperties.ResumeLayout(false);
            this.uiPanelPropertiesContainer.ResumeLayout(false);
            this.panel3.ResumeLayout(false);
            this.pnlPropertiesTop.ResumeLayout(false);
            this.tsPropertiesQuick.ResumeLayout(false);
            this.tsPropertiesQuick.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelOutput)).EndInit();
            this.uiPanelOutput.ResumeLayout(false);
            this.uiPanelOutputContainer.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelSolution)).EndInit();
            this.uiPanelSolution.ResumeLayout(false);
            this.uiPanelSolutionContainer.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelExplorer)).EndInit();
            this.uiPanelExplorer.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelMathFunctions)).EndInit();
            this.uiPanelMathFunctions.ResumeLayout(false);
            this.uiPanelMathContainer.ResumeLayout(false);
            this.Panel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelCodeSnippets)).EndInit();
            this.uiPanelCodeSnippets.ResumeLayout(false);
            this.uiPanelCodeSnippetsContainer.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.uiTab1)).EndInit();
            this.uiTab1.ResumeLayout(false);
            this.uiTabFormOpen.ResumeLayout(false);
            this.uiTabFormClose.ResumeLayout(false);
            this.uiTabBeforeSave.ResumeLayout(false);
            this.uiTabAfterSave.ResumeLayout(false);
            this.uiTabBeforeDelete.ResumeLayout(false);
            this.uiPanel0Container.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.uiPanel0)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanel2)).EndInit();
            this.pnlTabbedHostSurface.ResumeLayout(false);
            this.pnlTabbedHostSurface.PerformLayout();
            this.toolStrip1.ResumeLayout(false);
            this.toolStrip1.PerformLayout();
            this.ResumeLayout(false);
        }

    }
}
