using System;
using System.IO;
using System.Data;
using System.Text;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

using Gallanex.UI.ACT;
using Gallanex.Common;
using Gallanex.UI.Extensions;
using Gallanex.Common.Support;

using Microsoft.CSharp;
using System.Runtime.InteropServices;
using Microsoft.Win32;
using System.CodeDom.Compiler;

namespace Gallanex.UI.Designer
{
    public partial class DesignerShell : Form
    {
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DesignerShell));
            Janus.Windows.GridEX.GridEXLayout GridEX_Functions_DesignTimeLayout = new Janus.Windows.GridEX.GridEXLayout();
            this.StatusBar = new System.Windows.Forms.StatusBar();
            this.propertyGrid1 = new System.Windows.Forms.PropertyGrid();
            this.BottomRebar1 = new Janus.Windows.UI.CommandBars.UIRebar();
            this.uiCommandManager1 = new Janus.Windows.UI.CommandBars.UICommandManager(this.components);
            this.uiToolbar = new Janus.Windows.UI.CommandBars.UICommandBar();
            this.mnuClose2 = new Janus.Windows.UI.CommandBars.UICommand("mnuClose");
            this.mnuSave2 = new Janus.Windows.UI.CommandBars.UICommand("mnuSave");
            this.Separator31 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuEditCut4 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditCut");
            this.mnuEditCopy4 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditCopy");
            this.mnuEditPaste4 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditPaste");
            this.Separator32 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuViewToolbox3 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewToolbox");
            this.Separator34 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuViewProperties2 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewProperties");
            this.Separator33 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuViewCodeSnippets2 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewCodeSnippets");
            this.Separator35 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuViewMathFunctions3 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewMathFunctions");
            this.Separator36 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuViewTable1 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewTable");
            this.mnuViewTableCreate1 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewTableCreate");
            this.uiToolbarLayout = new Janus.Windows.UI.CommandBars.UICommandBar();
            this.mnuEditAlignLefts1 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditAlignLefts");
            this.mnuEditAlignCenters1 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditAlignCenters");
            this.mnuEditAlignRights1 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditAlignRights");
            this.Separator38 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuEditAlignTops1 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditAlignTops");
            this.mnuEditAlignMiddles1 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditAlignMiddles");
            this.mnuEditAlignBottoms1 = new Janus.Windows.UI.CommandBars.UICommand("mnuEditAlignBottoms");
            this.Separator39 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuSizeToControlWidth1 = new Janus.Windows.UI.CommandBars.UICommand("mnuSizeToControlWidth");
            this.mnuSizeToControlHeight1 = new Janus.Windows.UI.CommandBars.UICommand("mnuSizeToControlHeight");
            this.mnuSizeToControl1 = new Janus.Windows.UI.CommandBars.UICommand("mnuSizeToControl");
            this.Separator40 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuHorizSpaceMakeEqual1 = new Janus.Windows.UI.CommandBars.UICommand("mnuHorizSpaceMakeEqual");
            this.mnuHorizSpaceIncrease1 = new Janus.Windows.UI.CommandBars.UICommand("mnuHorizSpaceIncrease");
            this.mnuHorizSpaceDecrease1 = new Janus.Windows.UI.CommandBars.UICommand("mnuHorizSpaceDecrease");
            this.mnuHorizSpaceConcatenate1 = new Janus.Windows.UI.CommandBars.UICommand("mnuHorizSpaceConcatenate");
            this.Separator41 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuVertSpaceMakeEqual1 = new Janus.Windows.UI.CommandBars.UICommand("mnuVertSpaceMakeEqual");
            this.mnuVertSpaceIncrease1 = new Janus.Windows.UI.CommandBars.UICommand("mnuVertSpaceIncrease");
            this.mnuVertSpaceDecrease1 = new Janus.Windows.UI.CommandBars.UICommand("mnuVertSpaceDecrease");
            this.mnuVertSpaceConcatenate1 = new Janus.Windows.UI.CommandBars.UICommand("mnuVertSpaceConcatenate");
            this.Separator42 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuCenterVertically1 = new Janus.Windows.UI.CommandBars.UICommand("mnuCenterVertically");
            this.mnuCenterHorizontally1 = new Janus.Windows.UI.CommandBars.UICommand("mnuCenterHorizontally");
            this.Separator43 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuBringToFront1 = new Janus.Windows.UI.CommandBars.UICommand("mnuBringToFront");
            this.mnuSendToBack1 = new Janus.Windows.UI.CommandBars.UICommand("mnuSendToBack");
            this.Separator44 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
            this.mnuViewTabOrder2 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewTabOrder");
            this.uiMenuBar = new Janus.Windows.UI.CommandBars.UICommandBar();
            this.mnuFile3 = new Janus.Windows.UI.CommandBars.UICommand("mnuFile");
            this.mnuEdit3 = new Janus.Windows.UI.CommandBars.UICommand("mnuEdit");
            this.mnuView3 = new Janus.Windows.UI.CommandBars.UICommand("mnuView");
            this.mnuHelp3 = new Janus.Windows.UI.CommandBars.UICommand("mnuHelp");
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
            this.mnuViewMathFunctions1 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewMathFunctions");
            this.mnuViewCodeSnippets1 = new Janus.Windows.UI.CommandBars.UICommand("mnuViewCodeSnippets");
            this.Separator28 = new Janus.Windows.UI.CommandBars.UICommand("Separator");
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
            this.uiPanelProperties = new Janus.Windows.UI.Dock.UIPanel();
            this.uiPanelPropertiesContainer = new Janus.Windows.UI.Dock.UIPanelInnerContainer();
            this.panel3 = new System.Windows.Forms.Panel();
            this.PropertiesQuick1 = new QuickProperties();
            this.pnlPropertiesTop = new System.Windows.Forms.Panel();
            this.cboControlsOnDesigner = new System.Windows.Forms.ComboBox();
            this.label3 = new System.Windows.Forms.Label();
            this.cboPropertyType = new System.Windows.Forms.ComboBox();
            this.label4 = new System.Windows.Forms.Label();
            this.uiPanelOutput = new Janus.Windows.UI.Dock.UIPanel();
            this.uiPanelOutputContainer = new Janus.Windows.UI.Dock.UIPanelInnerContainer();
            this.OutputWindow = new Gallanex.UI.Designer.ToolWindows.OutputWindow();
            this.uiPanelSolution = new Janus.Windows.UI.Dock.UIPanel();
            this.uiPanelSolutionContainer = new Janus.Windows.UI.Dock.UIPanelInnerContainer();
            this.solutionExplorer1 = new Gallanex.UI.Designer.ToolWindows.SolutionExplorer();
            this.uiPanelToolbox = new Janus.Windows.UI.Dock.UIPanel();
            this.uiPanelInfoContainer = new Janus.Windows.UI.Dock.UIPanelInnerContainer();
            this.pnlToolbaxes = new System.Windows.Forms.Panel();
            this.panel2 = new System.Windows.Forms.Panel();
            this.myToolboxGenericControls = new Gallanex.UI.Designer.MyToolbox();
            this.myToolboxContainerControls = new Gallanex.UI.Designer.MyToolbox();
            this.myToolboxSpecializedControls = new Gallanex.UI.Designer.MyToolbox();
            this.myToolboxExistingField = new Gallanex.UI.Designer.MyToolbox();
            this.myToolboxCodeSnippets = new Gallanex.UI.Designer.MyToolbox();
            this.myToolboxParentLists = new Gallanex.UI.Designer.MyToolbox();
            this.myToolboxChildLists = new Gallanex.UI.Designer.MyToolbox();
            this.myToolboxNewFields = new Gallanex.UI.Designer.MyToolbox();
            this.pnlInfo = new System.Windows.Forms.Panel();
            this.cboControlTypes = new System.Windows.Forms.ComboBox();
            this.Label1 = new System.Windows.Forms.Label();
            this.Label2 = new System.Windows.Forms.Label();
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
            this.uiPanel0Container = new Janus.Windows.UI.Dock.UIPanelInnerContainer();
            this.toolbox3 = new ToolboxLibrary.Toolbox();
            this.myToolboxCustom = new Gallanex.UI.Designer.MyToolbox();
            this.tabControl2 = new Gallanex.UI.Extensions.MyTabControl();
            this.uiPanel0 = new Janus.Windows.UI.Dock.UIPanel();
            this.uiPanel1 = new Janus.Windows.UI.Dock.UIPanel();
            this.uiPanel2 = new Janus.Windows.UI.Dock.UIPanel();
            ((System.ComponentModel.ISupportInitialize)(this.BottomRebar1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiCommandManager1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiToolbar)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiToolbarLayout)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiMenuBar)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.LeftRebar1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.RightRebar1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TopRebar1)).BeginInit();
            this.TopRebar1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.GridEX_Functions)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelManager1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelProperties)).BeginInit();
            this.uiPanelProperties.SuspendLayout();
            this.uiPanelPropertiesContainer.SuspendLayout();
            this.panel3.SuspendLayout();
            this.pnlPropertiesTop.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelOutput)).BeginInit();
            this.uiPanelOutput.SuspendLayout();
            this.uiPanelOutputContainer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelSolution)).BeginInit();
            this.uiPanelSolution.SuspendLayout();
            this.uiPanelSolutionContainer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelToolbox)).BeginInit();
            this.uiPanelToolbox.SuspendLayout();
            this.uiPanelInfoContainer.SuspendLayout();
            this.pnlToolbaxes.SuspendLayout();
            this.panel2.SuspendLayout();
            this.pnlInfo.SuspendLayout();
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
            this.propertyGrid1.Location = new System.Drawing.Point(36, 41);
            this.propertyGrid1.Name = "propertyGrid1";
            this.propertyGrid1.PropertySort = System.Windows.Forms.PropertySort.Alphabetical;
            this.propertyGrid1.SelectedObject = this.BottomRebar1;
            this.propertyGrid1.Size = new System.Drawing.Size(230, 281);
            this.propertyGrid1.TabIndex = 0;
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
            this.uiToolbar,
            this.uiToolbarLayout,
            this.uiMenuBar});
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
            this.mnuViewTableCreate});
            this.uiCommandManager1.ContainerControl = this;
            this.uiCommandManager1.Id = new System.Guid("f0b25207-4d7a-423f-b50d-ab0a5c82fd45");
            this.uiCommandManager1.ImageList = this.smallImageList;
            this.uiCommandManager1.LeftRebar = this.LeftRebar1;
            this.uiCommandManager1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom;
            this.uiCommandManager1.Office2007CustomColor = System.Drawing.Color.FromArgb(((int)(((byte)(234)))), ((int)(((byte)(234)))), ((int)(((byte)(234)))));
            this.uiCommandManager1.RightRebar = this.RightRebar1;
            this.uiCommandManager1.TopRebar = this.TopRebar1;
            this.uiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010;
            // 
            // uiToolbar
            // 
            this.uiToolbar.AllowClose = Janus.Windows.UI.InheritableBoolean.False;
            this.uiToolbar.AllowCustomize = Janus.Windows.UI.InheritableBoolean.False;
            this.uiToolbar.AllowMerge = Janus.Windows.UI.InheritableBoolean.False;
            this.uiToolbar.CommandManager = this.uiCommandManager1;
            this.uiToolbar.Commands.AddRange(new Janus.Windows.UI.CommandBars.UICommand[] {
            this.mnuClose2,
            this.mnuSave2,
            this.Separator31,
            this.mnuEditCut4,
            this.mnuEditCopy4,
            this.mnuEditPaste4,
            this.Separator32,
            this.mnuViewToolbox3,
            this.Separator34,
            this.mnuViewProperties2,
            this.Separator33,
            this.mnuViewCodeSnippets2,
            this.Separator35,
            this.mnuViewMathFunctions3,
            this.Separator36,
            this.mnuViewTable1,
            this.mnuViewTableCreate1});
            this.uiToolbar.FullRow = true;
            this.uiToolbar.Key = "uiToolbar";
            this.uiToolbar.Location = new System.Drawing.Point(0, 26);
            this.uiToolbar.LockCommandBar = Janus.Windows.UI.InheritableBoolean.True;
            this.uiToolbar.Name = "uiToolbar";
            this.uiToolbar.RowIndex = 1;
            this.uiToolbar.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.False;
            this.uiToolbar.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.False;
            this.uiToolbar.Size = new System.Drawing.Size(1169, 28);
            this.uiToolbar.Text = "Toolkit Toolbar";
            this.uiToolbar.CommandClick += new Janus.Windows.UI.CommandBars.CommandEventHandler(this.uiToolbar_CommandClick_1);
            // 
            // mnuClose2
            // 
            this.mnuClose2.Key = "mnuClose";
            this.mnuClose2.Name = "mnuClose2";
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
            this.mnuViewToolbox3.Key = "mnuViewToolbox";
            this.mnuViewToolbox3.Name = "mnuViewToolbox3";
            // 
            // Separator34
            // 
            this.Separator34.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator34.Key = "Separator";
            this.Separator34.Name = "Separator34";
            // 
            // mnuViewProperties2
            // 
            this.mnuViewProperties2.Key = "mnuViewProperties";
            this.mnuViewProperties2.Name = "mnuViewProperties2";
            // 
            // Separator33
            // 
            this.Separator33.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator33.Key = "Separator";
            this.Separator33.Name = "Separator33";
            // 
            // mnuViewCodeSnippets2
            // 
            this.mnuViewCodeSnippets2.Key = "mnuViewCodeSnippets";
            this.mnuViewCodeSnippets2.Name = "mnuViewCodeSnippets2";
            // 
            // Separator35
            // 
            this.Separator35.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator35.Key = "Separator";
            this.Separator35.Name = "Separator35";
            // 
            // mnuViewMathFunctions3
            // 
            this.mnuViewMathFunctions3.Key = "mnuViewMathFunctions";
            this.mnuViewMathFunctions3.Name = "mnuViewMathFunctions3";
            this.mnuViewMathFunctions3.Text = "Math";
            // 
            // Separator36
            // 
            this.Separator36.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator36.Key = "Separator";
            this.Separator36.Name = "Separator36";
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
            // uiToolbarLayout
            // 
            this.uiToolbarLayout.AllowClose = Janus.Windows.UI.InheritableBoolean.False;
            this.uiToolbarLayout.AllowCustomize = Janus.Windows.UI.InheritableBoolean.False;
            this.uiToolbarLayout.AllowMerge = Janus.Windows.UI.InheritableBoolean.False;
            this.uiToolbarLayout.CommandManager = this.uiCommandManager1;
            this.uiToolbarLayout.Commands.AddRange(new Janus.Windows.UI.CommandBars.UICommand[] {
            this.mnuEditAlignLefts1,
            this.mnuEditAlignCenters1,
            this.mnuEditAlignRights1,
            this.Separator38,
            this.mnuEditAlignTops1,
            this.mnuEditAlignMiddles1,
            this.mnuEditAlignBottoms1,
            this.Separator39,
            this.mnuSizeToControlWidth1,
            this.mnuSizeToControlHeight1,
            this.mnuSizeToControl1,
            this.Separator40,
            this.mnuHorizSpaceMakeEqual1,
            this.mnuHorizSpaceIncrease1,
            this.mnuHorizSpaceDecrease1,
            this.mnuHorizSpaceConcatenate1,
            this.Separator41,
            this.mnuVertSpaceMakeEqual1,
            this.mnuVertSpaceIncrease1,
            this.mnuVertSpaceDecrease1,
            this.mnuVertSpaceConcatenate1,
            this.Separator42,
            this.mnuCenterVertically1,
            this.mnuCenterHorizontally1,
            this.Separator43,
            this.mnuBringToFront1,
            this.mnuSendToBack1,
            this.Separator44,
            this.mnuViewTabOrder2});
            this.uiToolbarLayout.FullRow = true;
            this.uiToolbarLayout.Key = "uiToolbarLayout";
            this.uiToolbarLayout.Location = new System.Drawing.Point(0, 54);
            this.uiToolbarLayout.LockCommandBar = Janus.Windows.UI.InheritableBoolean.True;
            this.uiToolbarLayout.Name = "uiToolbarLayout";
            this.uiToolbarLayout.RowIndex = 2;
            this.uiToolbarLayout.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.False;
            this.uiToolbarLayout.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.False;
            this.uiToolbarLayout.Size = new System.Drawing.Size(1169, 28);
            this.uiToolbarLayout.Text = "Layout Toolbar";
            this.uiToolbarLayout.CommandClick += new Janus.Windows.UI.CommandBars.CommandEventHandler(this.uiCommandBar1_CommandClick_2);
            // 
            // mnuEditAlignLefts1
            // 
            this.mnuEditAlignLefts1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuEditAlignLefts1.Key = "mnuEditAlignLefts";
            this.mnuEditAlignLefts1.Name = "mnuEditAlignLefts1";
            // 
            // mnuEditAlignCenters1
            // 
            this.mnuEditAlignCenters1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuEditAlignCenters1.Key = "mnuEditAlignCenters";
            this.mnuEditAlignCenters1.Name = "mnuEditAlignCenters1";
            // 
            // mnuEditAlignRights1
            // 
            this.mnuEditAlignRights1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuEditAlignRights1.Key = "mnuEditAlignRights";
            this.mnuEditAlignRights1.Name = "mnuEditAlignRights1";
            // 
            // Separator38
            // 
            this.Separator38.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator38.Key = "Separator";
            this.Separator38.Name = "Separator38";
            // 
            // mnuEditAlignTops1
            // 
            this.mnuEditAlignTops1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuEditAlignTops1.Key = "mnuEditAlignTops";
            this.mnuEditAlignTops1.Name = "mnuEditAlignTops1";
            // 
            // mnuEditAlignMiddles1
            // 
            this.mnuEditAlignMiddles1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuEditAlignMiddles1.Key = "mnuEditAlignMiddles";
            this.mnuEditAlignMiddles1.Name = "mnuEditAlignMiddles1";
            // 
            // mnuEditAlignBottoms1
            // 
            this.mnuEditAlignBottoms1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuEditAlignBottoms1.Key = "mnuEditAlignBottoms";
            this.mnuEditAlignBottoms1.Name = "mnuEditAlignBottoms1";
            // 
            // Separator39
            // 
            this.Separator39.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator39.Key = "Separator";
            this.Separator39.Name = "Separator39";
            // 
            // mnuSizeToControlWidth1
            // 
            this.mnuSizeToControlWidth1.Key = "mnuSizeToControlWidth";
            this.mnuSizeToControlWidth1.Name = "mnuSizeToControlWidth1";
            // 
            // mnuSizeToControlHeight1
            // 
            this.mnuSizeToControlHeight1.Key = "mnuSizeToControlHeight";
            this.mnuSizeToControlHeight1.Name = "mnuSizeToControlHeight1";
            // 
            // mnuSizeToControl1
            // 
            this.mnuSizeToControl1.Key = "mnuSizeToControl";
            this.mnuSizeToControl1.Name = "mnuSizeToControl1";
            // 
            // Separator40
            // 
            this.Separator40.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator40.Key = "Separator";
            this.Separator40.Name = "Separator40";
            // 
            // mnuHorizSpaceMakeEqual1
            // 
            this.mnuHorizSpaceMakeEqual1.Key = "mnuHorizSpaceMakeEqual";
            this.mnuHorizSpaceMakeEqual1.Name = "mnuHorizSpaceMakeEqual1";
            // 
            // mnuHorizSpaceIncrease1
            // 
            this.mnuHorizSpaceIncrease1.Key = "mnuHorizSpaceIncrease";
            this.mnuHorizSpaceIncrease1.Name = "mnuHorizSpaceIncrease1";
            // 
            // mnuHorizSpaceDecrease1
            // 
            this.mnuHorizSpaceDecrease1.Key = "mnuHorizSpaceDecrease";
            this.mnuHorizSpaceDecrease1.Name = "mnuHorizSpaceDecrease1";
            // 
            // mnuHorizSpaceConcatenate1
            // 
            this.mnuHorizSpaceConcatenate1.Key = "mnuHorizSpaceConcatenate";
            this.mnuHorizSpaceConcatenate1.Name = "mnuHorizSpaceConcatenate1";
            // 
            // Separator41
            // 
            this.Separator41.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator41.Key = "Separator";
            this.Separator41.Name = "Separator41";
            // 
            // mnuVertSpaceMakeEqual1
            // 
            this.mnuVertSpaceMakeEqual1.Key = "mnuVertSpaceMakeEqual";
            this.mnuVertSpaceMakeEqual1.Name = "mnuVertSpaceMakeEqual1";
            // 
            // mnuVertSpaceIncrease1
            // 
            this.mnuVertSpaceIncrease1.Key = "mnuVertSpaceIncrease";
            this.mnuVertSpaceIncrease1.Name = "mnuVertSpaceIncrease1";
            // 
            // mnuVertSpaceDecrease1
            // 
            this.mnuVertSpaceDecrease1.Key = "mnuVertSpaceDecrease";
            this.mnuVertSpaceDecrease1.Name = "mnuVertSpaceDecrease1";
            // 
            // mnuVertSpaceConcatenate1
            // 
            this.mnuVertSpaceConcatenate1.Key = "mnuVertSpaceConcatenate";
            this.mnuVertSpaceConcatenate1.Name = "mnuVertSpaceConcatenate1";
            // 
            // Separator42
            // 
            this.Separator42.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator42.Key = "Separator";
            this.Separator42.Name = "Separator42";
            // 
            // mnuCenterVertically1
            // 
            this.mnuCenterVertically1.Key = "mnuCenterVertically";
            this.mnuCenterVertically1.Name = "mnuCenterVertically1";
            // 
            // mnuCenterHorizontally1
            // 
            this.mnuCenterHorizontally1.Key = "mnuCenterHorizontally";
            this.mnuCenterHorizontally1.Name = "mnuCenterHorizontally1";
            // 
            // Separator43
            // 
            this.Separator43.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator43.Key = "Separator";
            this.Separator43.Name = "Separator43";
            // 
            // mnuBringToFront1
            // 
            this.mnuBringToFront1.Key = "mnuBringToFront";
            this.mnuBringToFront1.Name = "mnuBringToFront1";
            // 
            // mnuSendToBack1
            // 
            this.mnuSendToBack1.Key = "mnuSendToBack";
            this.mnuSendToBack1.Name = "mnuSendToBack1";
            // 
            // Separator44
            // 
            this.Separator44.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator44.Key = "Separator";
            this.Separator44.Name = "Separator44";
            // 
            // mnuViewTabOrder2
            // 
            this.mnuViewTabOrder2.Key = "mnuViewTabOrder";
            this.mnuViewTabOrder2.Name = "mnuViewTabOrder2";
            // 
            // uiMenuBar
            // 
            this.uiMenuBar.CommandBarType = Janus.Windows.UI.CommandBars.CommandBarType.MainMenu;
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
            this.uiMenuBar.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Blue;
            this.uiMenuBar.RowIndex = 0;
            this.uiMenuBar.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.False;
            this.uiMenuBar.Size = new System.Drawing.Size(1169, 26);
            this.uiMenuBar.Text = "CommandBar1";
            this.uiMenuBar.UseThemes = Janus.Windows.UI.InheritableBoolean.False;
            this.uiMenuBar.VisualStyle = Janus.Windows.UI.VisualStyle.Standard;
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
            // mnuSave
            // 
            this.mnuSave.ImageKey = "Save.bmp";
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
            this.mnuEditAlignLefts.ImageKey = "Align_Lefts.bmp";
            this.mnuEditAlignLefts.Key = "mnuEditAlignLefts";
            this.mnuEditAlignLefts.Name = "mnuEditAlignLefts";
            this.mnuEditAlignLefts.Text = "Left";
            this.mnuEditAlignLefts.ToolTipText = "Align Lefts";
            // 
            // mnuEditAlignCenters
            // 
            this.mnuEditAlignCenters.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuEditAlignCenters.ImageKey = "Align_Centers.bmp";
            this.mnuEditAlignCenters.Key = "mnuEditAlignCenters";
            this.mnuEditAlignCenters.Name = "mnuEditAlignCenters";
            this.mnuEditAlignCenters.Text = "Center";
            this.mnuEditAlignCenters.ToolTipText = "Align Centers";
            // 
            // mnuEditAlignRights
            // 
            this.mnuEditAlignRights.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuEditAlignRights.ImageKey = "Align_Rights.bmp";
            this.mnuEditAlignRights.Key = "mnuEditAlignRights";
            this.mnuEditAlignRights.Name = "mnuEditAlignRights";
            this.mnuEditAlignRights.Text = "Right";
            this.mnuEditAlignRights.ToolTipText = "Align Rights";
            // 
            // mnuEditAlignTops
            // 
            this.mnuEditAlignTops.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuEditAlignTops.ImageKey = "Align_Tops.bmp";
            this.mnuEditAlignTops.Key = "mnuEditAlignTops";
            this.mnuEditAlignTops.Name = "mnuEditAlignTops";
            this.mnuEditAlignTops.Text = "Top";
            this.mnuEditAlignTops.ToolTipText = "Align Tops";
            // 
            // mnuEditAlignMiddles
            // 
            this.mnuEditAlignMiddles.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuEditAlignMiddles.ImageKey = "Align_Middles.bmp";
            this.mnuEditAlignMiddles.Key = "mnuEditAlignMiddles";
            this.mnuEditAlignMiddles.Name = "mnuEditAlignMiddles";
            this.mnuEditAlignMiddles.Text = "Middle";
            this.mnuEditAlignMiddles.ToolTipText = "Align Middles";
            // 
            // mnuEditAlignBottoms
            // 
            this.mnuEditAlignBottoms.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuEditAlignBottoms.ImageKey = "Align_Bottoms.bmp";
            this.mnuEditAlignBottoms.Key = "mnuEditAlignBottoms";
            this.mnuEditAlignBottoms.Name = "mnuEditAlignBottoms";
            this.mnuEditAlignBottoms.Text = "Bottom";
            this.mnuEditAlignBottoms.ToolTipText = "Align Bottoms";
            // 
            // mnuSizeToControlWidth
            // 
            this.mnuSizeToControlWidth.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuSizeToControlWidth.ImageKey = "ctl_MakeSameWidth.bmp";
            this.mnuSizeToControlWidth.Key = "mnuSizeToControlWidth";
            this.mnuSizeToControlWidth.Name = "mnuSizeToControlWidth";
            this.mnuSizeToControlWidth.Text = "Make Same Width";
            this.mnuSizeToControlWidth.ToolTipText = "Make Same Width";
            // 
            // mnuSizeToControlHeight
            // 
            this.mnuSizeToControlHeight.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuSizeToControlHeight.ImageKey = "ctl_MakeSameHeight.bmp";
            this.mnuSizeToControlHeight.Key = "mnuSizeToControlHeight";
            this.mnuSizeToControlHeight.Name = "mnuSizeToControlHeight";
            this.mnuSizeToControlHeight.Text = "Make Same Height";
            this.mnuSizeToControlHeight.ToolTipText = "Make Same Height";
            // 
            // mnuSizeToControl
            // 
            this.mnuSizeToControl.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuSizeToControl.ImageKey = "ctl_MakeSameSize.bmp";
            this.mnuSizeToControl.Key = "mnuSizeToControl";
            this.mnuSizeToControl.Name = "mnuSizeToControl";
            this.mnuSizeToControl.Text = "Make Same Size";
            this.mnuSizeToControl.ToolTipText = "Make Same Size";
            // 
            // mnuHorizSpaceMakeEqual
            // 
            this.mnuHorizSpaceMakeEqual.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuHorizSpaceMakeEqual.ImageKey = "ctl_MakeHorizSpaceEqual.bmp";
            this.mnuHorizSpaceMakeEqual.Key = "mnuHorizSpaceMakeEqual";
            this.mnuHorizSpaceMakeEqual.Name = "mnuHorizSpaceMakeEqual";
            this.mnuHorizSpaceMakeEqual.Text = "Make Horizontal Space Equal";
            this.mnuHorizSpaceMakeEqual.ToolTipText = "Make Horizontal Space Equal";
            // 
            // mnuHorizSpaceIncrease
            // 
            this.mnuHorizSpaceIncrease.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuHorizSpaceIncrease.ImageKey = "ctl_IncreaseHorizSpace.bmp";
            this.mnuHorizSpaceIncrease.Key = "mnuHorizSpaceIncrease";
            this.mnuHorizSpaceIncrease.Name = "mnuHorizSpaceIncrease";
            this.mnuHorizSpaceIncrease.Text = "Increase Horizontal Space";
            this.mnuHorizSpaceIncrease.ToolTipText = "Increase Horizontal Space";
            // 
            // mnuHorizSpaceDecrease
            // 
            this.mnuHorizSpaceDecrease.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuHorizSpaceDecrease.ImageKey = "ctl_DecreaseHorizSpace.bmp";
            this.mnuHorizSpaceDecrease.Key = "mnuHorizSpaceDecrease";
            this.mnuHorizSpaceDecrease.Name = "mnuHorizSpaceDecrease";
            this.mnuHorizSpaceDecrease.Text = "Decrease Horizontal Space";
            this.mnuHorizSpaceDecrease.ToolTipText = "Decrease Horizontal Space";
            // 
            // mnuHorizSpaceConcatenate
            // 
            this.mnuHorizSpaceConcatenate.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuHorizSpaceConcatenate.ImageKey = "ctl_RemoveHorizSpace.bmp";
            this.mnuHorizSpaceConcatenate.Key = "mnuHorizSpaceConcatenate";
            this.mnuHorizSpaceConcatenate.Name = "mnuHorizSpaceConcatenate";
            this.mnuHorizSpaceConcatenate.Text = "Remove Horizontal Space";
            this.mnuHorizSpaceConcatenate.ToolTipText = "Remove Horizontal Space";
            // 
            // mnuVertSpaceMakeEqual
            // 
            this.mnuVertSpaceMakeEqual.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuVertSpaceMakeEqual.ImageKey = "ctl_MakeVertSpaceEqual.bmp";
            this.mnuVertSpaceMakeEqual.Key = "mnuVertSpaceMakeEqual";
            this.mnuVertSpaceMakeEqual.Name = "mnuVertSpaceMakeEqual";
            this.mnuVertSpaceMakeEqual.Text = "Make Vertical Space Equal";
            // 
            // mnuVertSpaceIncrease
            // 
            this.mnuVertSpaceIncrease.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuVertSpaceIncrease.ImageKey = "ctl_IncreaseVertSpace.bmp";
            this.mnuVertSpaceIncrease.Key = "mnuVertSpaceIncrease";
            this.mnuVertSpaceIncrease.Name = "mnuVertSpaceIncrease";
            this.mnuVertSpaceIncrease.Text = "Increase Vertical Spacing";
            this.mnuVertSpaceIncrease.ToolTipText = "Increase Vertical Spacing";
            // 
            // mnuVertSpaceDecrease
            // 
            this.mnuVertSpaceDecrease.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuVertSpaceDecrease.ImageKey = "ctl_DecreaseVertSpace.bmp";
            this.mnuVertSpaceDecrease.Key = "mnuVertSpaceDecrease";
            this.mnuVertSpaceDecrease.Name = "mnuVertSpaceDecrease";
            this.mnuVertSpaceDecrease.Text = "Decrease Vertical Spacing";
            this.mnuVertSpaceDecrease.ToolTipText = "Decrease Vertical Spacing";
            // 
            // mnuVertSpaceConcatenate
            // 
            this.mnuVertSpaceConcatenate.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuVertSpaceConcatenate.ImageKey = "ctl_RemoveVertSpace.bmp";
            this.mnuVertSpaceConcatenate.Key = "mnuVertSpaceConcatenate";
            this.mnuVertSpaceConcatenate.Name = "mnuVertSpaceConcatenate";
            this.mnuVertSpaceConcatenate.Text = "Remove Vertical Spacing";
            this.mnuVertSpaceConcatenate.ToolTipText = "Remove Vertical Spacing";
            // 
            // mnuCenterVertically
            // 
            this.mnuCenterVertically.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuCenterVertically.ImageKey = "ctl_CenterVert.bmp";
            this.mnuCenterVertically.Key = "mnuCenterVertically";
            this.mnuCenterVertically.Name = "mnuCenterVertically";
            this.mnuCenterVertically.Text = "Center Vertically";
            this.mnuCenterVertically.ToolTipText = "Center Vertically";
            // 
            // mnuCenterHorizontally
            // 
            this.mnuCenterHorizontally.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image;
            this.mnuCenterHorizontally.ImageKey = "ctl_CenterHoriz.bmp";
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
            this.mnuClose.ImageKey = "Designer.bmp";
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
            this.mnuViewMathFunctions1,
            this.mnuViewCodeSnippets1,
            this.Separator28,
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
            // mnuViewMathFunctions1
            // 
            this.mnuViewMathFunctions1.Key = "mnuViewMathFunctions";
            this.mnuViewMathFunctions1.Name = "mnuViewMathFunctions1";
            // 
            // mnuViewCodeSnippets1
            // 
            this.mnuViewCodeSnippets1.Key = "mnuViewCodeSnippets";
            this.mnuViewCodeSnippets1.Name = "mnuViewCodeSnippets1";
            // 
            // Separator28
            // 
            this.Separator28.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator;
            this.Separator28.Key = "Separator";
            this.Separator28.Name = "Separator28";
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
            this.mnuViewTable.Text = "Design Tables";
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
            this.mnuViewTableCreate.Text = "Create Table";
            // 
            // smallImageList
            // 
            this.smallImageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("smallImageList.ImageStream")));
            this.smallImageList.TransparentColor = System.Drawing.Color.Fuchsia;
            this.smallImageList.Images.SetKeyName(0, "Align_Tops.bmp");
            this.smallImageList.Images.SetKeyName(1, "Align_Bottoms.bmp");
            this.smallImageList.Images.SetKeyName(2, "Align_Centers.bmp");
            this.smallImageList.Images.SetKeyName(3, "Align_Lefts.bmp");
            this.smallImageList.Images.SetKeyName(4, "Align_Middles.bmp");
            this.smallImageList.Images.SetKeyName(5, "Align_Rights.bmp");
            this.smallImageList.Images.SetKeyName(6, "Run.bmp");
            this.smallImageList.Images.SetKeyName(7, "Solution.bmp");
            this.smallImageList.Images.SetKeyName(8, "Toolbox.bmp");
            this.smallImageList.Images.SetKeyName(9, "ctl_TabOrder.bmp");
            this.smallImageList.Images.SetKeyName(10, "ctl_BringToFront.bmp");
            this.smallImageList.Images.SetKeyName(11, "ctl_CenterHoriz.bmp");
            this.smallImageList.Images.SetKeyName(12, "ctl_CenterVert.bmp");
            this.smallImageList.Images.SetKeyName(13, "ctl_DecreaseHorizSpace.bmp");
            this.smallImageList.Images.SetKeyName(14, "ctl_DecreaseVertSpace.bmp");
            this.smallImageList.Images.SetKeyName(15, "ctl_IncreaseHorizSpace.bmp");
            this.smallImageList.Images.SetKeyName(16, "ctl_IncreaseVertSpace.bmp");
            this.smallImageList.Images.SetKeyName(17, "ctl_MakeHorizSpaceEqual.bmp");
            this.smallImageList.Images.SetKeyName(18, "ctl_MakeSameHeight.bmp");
            this.smallImageList.Images.SetKeyName(19, "ctl_MakeSameSize.bmp");
            this.smallImageList.Images.SetKeyName(20, "ctl_MakeSameWidth.bmp");
            this.smallImageList.Images.SetKeyName(21, "ctl_MakeVertSpaceEqual.bmp");
            this.smallImageList.Images.SetKeyName(22, "ctl_RemoveHorizSpace.bmp");
            this.smallImageList.Images.SetKeyName(23, "ctl_RemoveVertSpace.bmp");
            this.smallImageList.Images.SetKeyName(24, "ctl_SendToBack.bmp");
            this.smallImageList.Images.SetKeyName(25, "ctl_SizeToGrid.bmp");
            this.smallImageList.Images.SetKeyName(26, "ACT_act.bmp");
            this.smallImageList.Images.SetKeyName(27, "ACT_Design_Layout.bmp");
            this.smallImageList.Images.SetKeyName(28, "MathMadeSimple32.bmp");
            this.smallImageList.Images.SetKeyName(29, "ACT_Calendar_Fields.bmp");
            this.smallImageList.Images.SetKeyName(30, "Save.bmp");
            this.smallImageList.Images.SetKeyName(31, "Cut.bmp");
            this.smallImageList.Images.SetKeyName(32, "Copy.bmp");
            this.smallImageList.Images.SetKeyName(33, "Paste.bmp");
            this.smallImageList.Images.SetKeyName(34, "TabOrder.bmp");
            this.smallImageList.Images.SetKeyName(35, "Designer.bmp");
            this.smallImageList.Images.SetKeyName(36, "Toolbox.bmp");
            this.smallImageList.Images.SetKeyName(37, "Math.bmp");
            this.smallImageList.Images.SetKeyName(38, "Help.bmp");
            this.smallImageList.Images.SetKeyName(39, "About.bmp");
            this.smallImageList.Images.SetKeyName(40, "General.bmp");
            this.smallImageList.Images.SetKeyName(41, "panel_Priorities.bmp");
            this.smallImageList.Images.SetKeyName(42, "Tables.bmp");
            this.smallImageList.Images.SetKeyName(43, "TablesCreate.bmp");
            this.smallImageList.Images.SetKeyName(44, "Field.bmp");
            this.smallImageList.Images.SetKeyName(45, "Toolbar.bmp");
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
            this.uiToolbarLayout,
            this.uiMenuBar});
            this.TopRebar1.CommandManager = this.uiCommandManager1;
            this.TopRebar1.Controls.Add(this.uiMenuBar);
            this.TopRebar1.Controls.Add(this.uiToolbar);
            this.TopRebar1.Controls.Add(this.uiToolbarLayout);
            this.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top;
            this.TopRebar1.Location = new System.Drawing.Point(0, 0);
            this.TopRebar1.Name = "TopRebar1";
            this.TopRebar1.Size = new System.Drawing.Size(1169, 82);
            // 
            // GridEX_Functions
            // 
            this.GridEX_Functions.AllowCardSizing = false;
            this.GridEX_Functions.ColumnAutoResize = true;
            GridEX_Functions_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Functions_DesignTimeLayout.LayoutString");
            this.GridEX_Functions.DesignTimeLayout = GridEX_Functions_DesignTimeLayout;
            this.GridEX_Functions.Dock = System.Windows.Forms.DockStyle.Fill;
            this.GridEX_Functions.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular;
            this.GridEX_Functions.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.GridEX_Functions.GroupByBoxVisible = false;
            this.GridEX_Functions.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight;
            this.GridEX_Functions.Location = new System.Drawing.Point(0, 32);
            this.GridEX_Functions.Name = "GridEX_Functions";
            this.GridEX_Functions.Size = new System.Drawing.Size(571, 118);
            this.GridEX_Functions.TabIndex = 4;
            this.GridEX_Functions.CellUpdated += new Janus.Windows.GridEX.ColumnActionEventHandler(this.GridEX_Functions_CellUpdated);
            this.GridEX_Functions.DoubleClick += new System.EventHandler(this.GridEX_Functions_DoubleClick);
            this.GridEX_Functions.CellValueChanged += new Janus.Windows.GridEX.ColumnActionEventHandler(this.GridEX_Functions_CellValueChanged);
            this.GridEX_Functions.UpdatingCell += new Janus.Windows.GridEX.UpdatingCellEventHandler(this.GridEX_Functions_UpdatingCell);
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
            this.uiPanelManager1.BackColorGradientSplitter = System.Drawing.Color.FromArgb(((int)(((byte)(155)))), ((int)(((byte)(159)))), ((int)(((byte)(166)))));
            this.uiPanelManager1.ContainerControl = this;
            this.uiPanelManager1.ImageList = this.smallImageList;
            this.uiPanelManager1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom;
            this.uiPanelManager1.Office2007CustomColor = System.Drawing.Color.FromArgb(((int)(((byte)(234)))), ((int)(((byte)(234)))), ((int)(((byte)(234)))));
            this.uiPanelManager1.PanelPadding.Bottom = 0;
            this.uiPanelManager1.PanelPadding.Left = 0;
            this.uiPanelManager1.PanelPadding.Right = 0;
            this.uiPanelManager1.PanelPadding.Top = 5;
            this.uiPanelManager1.SettingsKey = "uiPanelManager1";
            this.uiPanelManager1.SplitterSize = 2;
            this.uiPanelManager1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2010;
            this.uiPanelProperties.Id = new System.Guid("5661cdc4-f6cb-4ad4-bfe8-f11e39b6c0c5");
            this.uiPanelManager1.Panels.Add(this.uiPanelProperties);
            this.uiPanelOutput.Id = new System.Guid("d05705c2-75db-4118-8004-67c720c4e865");
            this.uiPanelManager1.Panels.Add(this.uiPanelOutput);
            this.uiPanelSolution.Id = new System.Guid("ec5dfca9-fad7-47fb-9007-884a0817a469");
            this.uiPanelManager1.Panels.Add(this.uiPanelSolution);
            this.uiPanelToolbox.Id = new System.Guid("4170238a-3c17-48e3-9531-b392b89896ab");
            this.uiPanelManager1.Panels.Add(this.uiPanelToolbox);
            this.uiPanelExplorer.Id = new System.Guid("e88a3dbf-162a-495f-9a74-cf06f516cfc0");
            this.uiPanelManager1.Panels.Add(this.uiPanelExplorer);
            this.uiPanelMathFunctions.Id = new System.Guid("4165414b-9e3a-49a2-9225-61692c6f0534");
            this.uiPanelManager1.Panels.Add(this.uiPanelMathFunctions);
            this.uiPanelCodeSnippets.Id = new System.Guid("b9b9e31c-6a7a-408d-b829-03109e86a2df");
            this.uiPanelManager1.Panels.Add(this.uiPanelCodeSnippets);
            this.uiPanelManager1.BeginPanelInfo();
            this.uiPanelManager1.AddDockPanelInfo(new System.Guid("5661cdc4-f6cb-4ad4-bfe8-f11e39b6c0c5"), Janus.Windows.UI.Dock.PanelDockStyle.Right, new System.Drawing.Size(316, 665), true);
            this.uiPanelManager1.AddDockPanelInfo(new System.Guid("d05705c2-75db-4118-8004-67c720c4e865"), Janus.Windows.UI.Dock.PanelDockStyle.Bottom, new System.Drawing.Size(584, 147), true);
            this.uiPanelManager1.AddDockPanelInfo(new System.Guid("ec5dfca9-fad7-47fb-9007-884a0817a469"), Janus.Windows.UI.Dock.PanelDockStyle.Left, new System.Drawing.Size(287, 813), true);
            this.uiPanelManager1.AddDockPanelInfo(new System.Guid("4170238a-3c17-48e3-9531-b392b89896ab"), Janus.Windows.UI.Dock.PanelDockStyle.Left, new System.Drawing.Size(280, 665), true);
            this.uiPanelManager1.AddDockPanelInfo(new System.Guid("e88a3dbf-162a-495f-9a74-cf06f516cfc0"), Janus.Windows.UI.Dock.PanelDockStyle.Bottom, new System.Drawing.Size(609, 169), true);
            this.uiPanelManager1.AddDockPanelInfo(new System.Guid("4165414b-9e3a-49a2-9225-61692c6f0534"), Janus.Windows.UI.Dock.PanelDockStyle.Bottom, new System.Drawing.Size(573, 176), true);
            this.uiPanelManager1.AddDockPanelInfo(new System.Guid("b9b9e31c-6a7a-408d-b829-03109e86a2df"), Janus.Windows.UI.Dock.PanelDockStyle.Bottom, new System.Drawing.Size(609, 200), true);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("ec5dfca9-fad7-47fb-9007-884a0817a469"), new System.Drawing.Point(-1, -1), new System.Drawing.Size(-1, -1), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("3471bc9f-0b7b-47d0-bf07-1cd4bd7c2bc4"), new System.Drawing.Point(-1, -1), new System.Drawing.Size(-1, -1), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("c655b3d9-9714-4334-9f3b-fed08e06b3e0"), new System.Drawing.Point(-1018, 319), new System.Drawing.Size(200, 200), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("d05705c2-75db-4118-8004-67c720c4e865"), new System.Drawing.Point(259, 199), new System.Drawing.Size(200, 200), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("4cc192d2-3012-48a8-b932-1c6bedffaca6"), new System.Drawing.Point(591, 355), new System.Drawing.Size(200, 200), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("32900a01-6e8e-419f-876e-6a49ee8cac5c"), Janus.Windows.UI.Dock.PanelGroupStyle.Tab, true, new System.Drawing.Point(200, 256), new System.Drawing.Size(397, 378), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("5267486f-2d8d-46a0-a23a-721fe608e120"), new System.Guid("32900a01-6e8e-419f-876e-6a49ee8cac5c"), 95, false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("683de1ed-9ec6-4b0e-90de-69d4c589cf80"), new System.Guid("32900a01-6e8e-419f-876e-6a49ee8cac5c"), 95, false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("a8008b61-4370-421f-bf0a-0360ca3a9134"), new System.Guid("32900a01-6e8e-419f-876e-6a49ee8cac5c"), 95, false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("b54115de-805c-4418-bf58-70550159037b"), Janus.Windows.UI.Dock.PanelGroupStyle.Tab, false, new System.Drawing.Point(-787, 316), new System.Drawing.Size(200, 200), false);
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
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("4170238a-3c17-48e3-9531-b392b89896ab"), new System.Drawing.Point(1472, 313), new System.Drawing.Size(200, 200), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("5661cdc4-f6cb-4ad4-bfe8-f11e39b6c0c5"), new System.Drawing.Point(1750, 612), new System.Drawing.Size(200, 200), false);
            this.uiPanelManager1.AddFloatingPanelInfo(new System.Guid("b9b9e31c-6a7a-408d-b829-03109e86a2df"), new System.Drawing.Point(-1, -1), new System.Drawing.Size(-1, -1), false);
            this.uiPanelManager1.EndPanelInfo();
            // 
            // uiPanelProperties
            // 
            this.uiPanelProperties.AllowResize = Janus.Windows.UI.InheritableBoolean.True;
            this.uiPanelProperties.FloatingLocation = new System.Drawing.Point(1750, 612);
            this.uiPanelProperties.ImageKey = "panel_Priorities.bmp";
            this.uiPanelProperties.InnerContainer = this.uiPanelPropertiesContainer;
            this.uiPanelProperties.Location = new System.Drawing.Point(853, 87);
            this.uiPanelProperties.Name = "uiPanelProperties";
            this.uiPanelProperties.Size = new System.Drawing.Size(316, 665);
            this.uiPanelProperties.TabIndex = 4;
            this.uiPanelProperties.Text = "Properties";
            this.uiPanelProperties.Visible = false;
            // 
            // uiPanelPropertiesContainer
            // 
            this.uiPanelPropertiesContainer.Controls.Add(this.panel3);
            this.uiPanelPropertiesContainer.Controls.Add(this.pnlPropertiesTop);
            this.uiPanelPropertiesContainer.Location = new System.Drawing.Point(3, 23);
            this.uiPanelPropertiesContainer.Name = "uiPanelPropertiesContainer";
            this.uiPanelPropertiesContainer.Size = new System.Drawing.Size(312, 641);
            this.uiPanelPropertiesContainer.TabIndex = 0;
            // 
            // panel3
            // 
            this.panel3.Controls.Add(this.PropertiesQuick1);
            this.panel3.Controls.Add(this.propertyGrid1);
            this.panel3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel3.Location = new System.Drawing.Point(0, 83);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(312, 558);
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
            this.pnlPropertiesTop.Controls.Add(this.cboControlsOnDesigner);
            this.pnlPropertiesTop.Controls.Add(this.label3);
            this.pnlPropertiesTop.Controls.Add(this.cboPropertyType);
            this.pnlPropertiesTop.Controls.Add(this.label4);
            this.pnlPropertiesTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlPropertiesTop.Location = new System.Drawing.Point(0, 0);
            this.pnlPropertiesTop.Name = "pnlPropertiesTop";
            this.pnlPropertiesTop.Size = new System.Drawing.Size(312, 83);
            this.pnlPropertiesTop.TabIndex = 17;
            // 
            // cboControlsOnDesigner
            // 
            this.cboControlsOnDesigner.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.cboControlsOnDesigner.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboControlsOnDesigner.FormattingEnabled = true;
            this.cboControlsOnDesigner.Items.AddRange(new object[] {
            "Quick Properties",
            "ACT! Properties",
            ".NET Properties"});
            this.cboControlsOnDesigner.Location = new System.Drawing.Point(0, 62);
            this.cboControlsOnDesigner.Name = "cboControlsOnDesigner";
            this.cboControlsOnDesigner.Size = new System.Drawing.Size(312, 21);
            this.cboControlsOnDesigner.TabIndex = 25;
            this.cboControlsOnDesigner.SelectedIndexChanged += new System.EventHandler(this.cboControlsOnDesigner_SelectedIndexChanged);
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(10, 40);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(263, 13);
            this.label3.TabIndex = 26;
            this.label3.Text = "View additional propert using the drop down.";
            // 
            // cboPropertyType
            // 
            this.cboPropertyType.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.cboPropertyType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboPropertyType.FormattingEnabled = true;
            this.cboPropertyType.Items.AddRange(new object[] {
            "Quick Properties",
            "ACT! Properties",
            ".NET Properties"});
            this.cboPropertyType.Location = new System.Drawing.Point(80, 12);
            this.cboPropertyType.Name = "cboPropertyType";
            this.cboPropertyType.Size = new System.Drawing.Size(222, 21);
            this.cboPropertyType.TabIndex = 24;
            this.cboPropertyType.SelectedIndexChanged += new System.EventHandler(this.comboBox1_SelectedIndexChanged);
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(10, 15);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(65, 13);
            this.label4.TabIndex = 25;
            this.label4.Text = "Properties";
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
            // uiPanelToolbox
            // 
            this.uiPanelToolbox.AllowResize = Janus.Windows.UI.InheritableBoolean.True;
            this.uiPanelToolbox.BackColor = System.Drawing.Color.White;
            this.uiPanelToolbox.FloatingLocation = new System.Drawing.Point(1472, 313);
            this.uiPanelToolbox.ImageKey = "Toolbox.bmp";
            this.uiPanelToolbox.InnerContainer = this.uiPanelInfoContainer;
            this.uiPanelToolbox.Location = new System.Drawing.Point(0, 87);
            this.uiPanelToolbox.Name = "uiPanelToolbox";
            this.uiPanelToolbox.Size = new System.Drawing.Size(280, 665);
            this.uiPanelToolbox.TabIndex = 4;
            this.uiPanelToolbox.Text = "Toolbox";
            // 
            // uiPanelInfoContainer
            // 
            this.uiPanelInfoContainer.Controls.Add(this.pnlToolbaxes);
            this.uiPanelInfoContainer.Controls.Add(this.pnlInfo);
            this.uiPanelInfoContainer.Location = new System.Drawing.Point(1, 23);
            this.uiPanelInfoContainer.Name = "uiPanelInfoContainer";
            this.uiPanelInfoContainer.Size = new System.Drawing.Size(276, 641);
            this.uiPanelInfoContainer.TabIndex = 0;
            // 
            // pnlToolbaxes
            // 
            this.pnlToolbaxes.Controls.Add(this.panel2);
            this.pnlToolbaxes.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlToolbaxes.Location = new System.Drawing.Point(0, 62);
            this.pnlToolbaxes.Name = "pnlToolbaxes";
            this.pnlToolbaxes.Size = new System.Drawing.Size(276, 579);
            this.pnlToolbaxes.TabIndex = 6;
            // 
            // panel2
            // 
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
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(276, 579);
            this.panel2.TabIndex = 16;
            // 
            // myToolboxGenericControls
            // 
            this.myToolboxGenericControls.DesignerHost = null;
            this.myToolboxGenericControls.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.myToolboxGenericControls.FormattingEnabled = true;
            this.myToolboxGenericControls.ItemHeight = 18;
            this.myToolboxGenericControls.Items.AddRange(new object[] {
            resources.GetObject("myToolboxGenericControls.Items"),
            resources.GetObject("myToolboxGenericControls.Items1"),
            resources.GetObject("myToolboxGenericControls.Items2"),
            resources.GetObject("myToolboxGenericControls.Items3"),
            resources.GetObject("myToolboxGenericControls.Items4")});
            this.myToolboxGenericControls.Location = new System.Drawing.Point(19, 257);
            this.myToolboxGenericControls.Name = "myToolboxGenericControls";
            this.myToolboxGenericControls.Size = new System.Drawing.Size(220, 40);
            this.myToolboxGenericControls.TabIndex = 18;
            this.myToolboxGenericControls.ToolboxType = Gallanex.UI.Designer.ToolboxType.ACTNewFieldToolTypes;
            // 
            // myToolboxContainerControls
            // 
            this.myToolboxContainerControls.DesignerHost = null;
            this.myToolboxContainerControls.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.myToolboxContainerControls.FormattingEnabled = true;
            this.myToolboxContainerControls.ItemHeight = 18;
            this.myToolboxContainerControls.Items.AddRange(new object[] {
            resources.GetObject("myToolboxContainerControls.Items"),
            resources.GetObject("myToolboxContainerControls.Items1"),
            resources.GetObject("myToolboxContainerControls.Items2"),
            resources.GetObject("myToolboxContainerControls.Items3"),
            resources.GetObject("myToolboxContainerControls.Items4"),
            resources.GetObject("myToolboxContainerControls.Items5"),
            resources.GetObject("myToolboxContainerControls.Items6"),
            resources.GetObject("myToolboxContainerControls.Items7"),
            resources.GetObject("myToolboxContainerControls.Items8"),
            resources.GetObject("myToolboxContainerControls.Items9"),
            resources.GetObject("myToolboxContainerControls.Items10"),
            resources.GetObject("myToolboxContainerControls.Items11"),
            resources.GetObject("myToolboxContainerControls.Items12"),
            resources.GetObject("myToolboxContainerControls.Items13"),
            resources.GetObject("myToolboxContainerControls.Items14"),
            resources.GetObject("myToolboxContainerControls.Items15"),
            resources.GetObject("myToolboxContainerControls.Items16"),
            resources.GetObject("myToolboxContainerControls.Items17"),
            resources.GetObject("myToolboxContainerControls.Items18"),
            resources.GetObject("myToolboxContainerControls.Items19"),
            resources.GetObject("myToolboxContainerControls.Items20"),
            resources.GetObject("myToolboxContainerControls.Items21"),
            resources.GetObject("myToolboxContainerControls.Items22"),
            resources.GetObject("myToolboxContainerControls.Items23"),
            resources.GetObject("myToolboxContainerControls.Items24"),
            resources.GetObject("myToolboxContainerControls.Items25"),
            resources.GetObject("myToolboxContainerControls.Items26"),
            resources.GetObject("myToolboxContainerControls.Items27"),
            resources.GetObject("myToolboxContainerControls.Items28"),
            resources.GetObject("myToolboxContainerControls.Items29"),
            resources.GetObject("myToolboxContainerControls.Items30"),
            resources.GetObject("myToolboxContainerControls.Items31"),
            resources.GetObject("myToolboxContainerControls.Items32"),
            resources.GetObject("myToolboxContainerControls.Items33"),
            resources.GetObject("myToolboxContainerControls.Items34"),
            resources.GetObject("myToolboxContainerControls.Items35"),
            resources.GetObject("myToolboxContainerControls.Items36"),
            resources.GetObject("myToolboxContainerControls.Items37"),
            resources.GetObject("myToolboxContainerControls.Items38"),
            resources.GetObject("myToolboxContainerControls.Items39"),
            resources.GetObject("myToolboxContainerControls.Items40"),
            resources.GetObject("myToolboxContainerControls.Items41"),
            resources.GetObject("myToolboxContainerControls.Items42"),
            resources.GetObject("myToolboxContainerControls.Items43"),
            resources.GetObject("myToolboxContainerControls.Items44"),
            resources.GetObject("myToolboxContainerControls.Items45")});
            this.myToolboxContainerControls.Location = new System.Drawing.Point(19, 303);
            this.myToolboxContainerControls.Name = "myToolboxContainerControls";
            this.myToolboxContainerControls.Size = new System.Drawing.Size(220, 40);
            this.myToolboxContainerControls.TabIndex = 17;
            this.myToolboxContainerControls.ToolboxType = Gallanex.UI.Designer.ToolboxType.ACTAvailableFieldToolTypes;
            // 
            // myToolboxSpecializedControls
            // 
            this.myToolboxSpecializedControls.DesignerHost = null;
            this.myToolboxSpecializedControls.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.myToolboxSpecializedControls.FormattingEnabled = true;
            this.myToolboxSpecializedControls.ItemHeight = 18;
            this.myToolboxSpecializedControls.Items.AddRange(new object[] {
            resources.GetObject("myToolboxSpecializedControls.Items"),
            resources.GetObject("myToolboxSpecializedControls.Items1"),
            resources.GetObject("myToolboxSpecializedControls.Items2"),
            resources.GetObject("myToolboxSpecializedControls.Items3"),
            resources.GetObject("myToolboxSpecializedControls.Items4")});
            this.myToolboxSpecializedControls.Location = new System.Drawing.Point(19, 211);
            this.myToolboxSpecializedControls.Name = "myToolboxSpecializedControls";
            this.myToolboxSpecializedControls.Size = new System.Drawing.Size(220, 40);
            this.myToolboxSpecializedControls.TabIndex = 16;
            this.myToolboxSpecializedControls.ToolboxType = Gallanex.UI.Designer.ToolboxType.ACTNewFieldToolTypes;
            // 
            // myToolboxExistingField
            // 
            this.myToolboxExistingField.DesignerHost = null;
            this.myToolboxExistingField.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.myToolboxExistingField.FormattingEnabled = true;
            this.myToolboxExistingField.ItemHeight = 18;
            this.myToolboxExistingField.Items.AddRange(new object[] {
            resources.GetObject("myToolboxExistingField.Items"),
            resources.GetObject("myToolboxExistingField.Items1"),
            resources.GetObject("myToolboxExistingField.Items2"),
            resources.GetObject("myToolboxExistingField.Items3"),
            resources.GetObject("myToolboxExistingField.Items4"),
            resources.GetObject("myToolboxExistingField.Items5"),
            resources.GetObject("myToolboxExistingField.Items6"),
            resources.GetObject("myToolboxExistingField.Items7"),
            resources.GetObject("myToolboxExistingField.Items8"),
            resources.GetObject("myToolboxExistingField.Items9"),
            resources.GetObject("myToolboxExistingField.Items10"),
            resources.GetObject("myToolboxExistingField.Items11"),
            resources.GetObject("myToolboxExistingField.Items12"),
            resources.GetObject("myToolboxExistingField.Items13"),
            resources.GetObject("myToolboxExistingField.Items14"),
            resources.GetObject("myToolboxExistingField.Items15"),
            resources.GetObject("myToolboxExistingField.Items16"),
            resources.GetObject("myToolboxExistingField.Items17"),
            resources.GetObject("myToolboxExistingField.Items18"),
            resources.GetObject("myToolboxExistingField.Items19"),
            resources.GetObject("myToolboxExistingField.Items20"),
            resources.GetObject("myToolboxExistingField.Items21"),
            resources.GetObject("myToolboxExistingField.Items22"),
            resources.GetObject("myToolboxExistingField.Items23"),
            resources.GetObject("myToolboxExistingField.Items24"),
            resources.GetObject("myToolboxExistingField.Items25"),
            resources.GetObject("myToolboxExistingField.Items26"),
            resources.GetObject("myToolboxExistingField.Items27"),
            resources.GetObject("myToolboxExistingField.Items28"),
            resources.GetObject("myToolboxExistingField.Items29"),
            resources.GetObject("myToolboxExistingField.Items30"),
            resources.GetObject("myToolboxExistingField.Items31"),
            resources.GetObject("myToolboxExistingField.Items32"),
            resources.GetObject("myToolboxExistingField.Items33"),
            resources.GetObject("myToolboxExistingField.Items34"),
            resources.GetObject("myToolboxExistingField.Items35"),
            resources.GetObject("myToolboxExistingField.Items36"),
            resources.GetObject("myToolboxExistingField.Items37"),
            resources.GetObject("myToolboxExistingField.Items38"),
            resources.GetObject("myToolboxExistingField.Items39"),
            resources.GetObject("myToolboxExistingField.Items40"),
            resources.GetObject("myToolboxExistingField.Items41"),
            resources.GetObject("myToolboxExistingField.Items42"),
            resources.GetObject("myToolboxExistingField.Items43"),
            resources.GetObject("myToolboxExistingField.Items44"),
            resources.GetObject("myToolboxExistingField.Items45")});
            this.myToolboxExistingField.Location = new System.Drawing.Point(19, 3);
            this.myToolboxExistingField.Name = "myToolboxExistingField";
            this.myToolboxExistingField.Size = new System.Drawing.Size(220, 40);
            this.myToolboxExistingField.TabIndex = 1;
            this.myToolboxExistingField.ToolboxType = Gallanex.UI.Designer.ToolboxType.ACTAvailableFieldToolTypes;
            // 
            // myToolboxCodeSnippets
            // 
            this.myToolboxCodeSnippets.DesignerHost = null;
            this.myToolboxCodeSnippets.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.myToolboxCodeSnippets.FormattingEnabled = true;
            this.myToolboxCodeSnippets.ItemHeight = 18;
            this.myToolboxCodeSnippets.Location = new System.Drawing.Point(19, 380);
            this.myToolboxCodeSnippets.Name = "myToolboxCodeSnippets";
            this.myToolboxCodeSnippets.Size = new System.Drawing.Size(220, 40);
            this.myToolboxCodeSnippets.TabIndex = 15;
            this.myToolboxCodeSnippets.ToolboxType = Gallanex.UI.Designer.ToolboxType.ACTNewFieldToolTypes;
            // 
            // myToolboxParentLists
            // 
            this.myToolboxParentLists.DesignerHost = null;
            this.myToolboxParentLists.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.myToolboxParentLists.FormattingEnabled = true;
            this.myToolboxParentLists.ItemHeight = 18;
            this.myToolboxParentLists.Items.AddRange(new object[] {
            resources.GetObject("myToolboxParentLists.Items"),
            resources.GetObject("myToolboxParentLists.Items1"),
            resources.GetObject("myToolboxParentLists.Items2"),
            resources.GetObject("myToolboxParentLists.Items3"),
            resources.GetObject("myToolboxParentLists.Items4")});
            this.myToolboxParentLists.Location = new System.Drawing.Point(19, 142);
            this.myToolboxParentLists.Name = "myToolboxParentLists";
            this.myToolboxParentLists.Size = new System.Drawing.Size(220, 40);
            this.myToolboxParentLists.TabIndex = 1;
            this.myToolboxParentLists.ToolboxType = Gallanex.UI.Designer.ToolboxType.ACTNewFieldToolTypes;
            // 
            // myToolboxChildLists
            // 
            this.myToolboxChildLists.DesignerHost = null;
            this.myToolboxChildLists.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.myToolboxChildLists.FormattingEnabled = true;
            this.myToolboxChildLists.ItemHeight = 18;
            this.myToolboxChildLists.Items.AddRange(new object[] {
            resources.GetObject("myToolboxChildLists.Items"),
            resources.GetObject("myToolboxChildLists.Items1"),
            resources.GetObject("myToolboxChildLists.Items2"),
            resources.GetObject("myToolboxChildLists.Items3"),
            resources.GetObject("myToolboxChildLists.Items4")});
            this.myToolboxChildLists.Location = new System.Drawing.Point(19, 98);
            this.myToolboxChildLists.Name = "myToolboxChildLists";
            this.myToolboxChildLists.Size = new System.Drawing.Size(220, 40);
            this.myToolboxChildLists.TabIndex = 1;
            this.myToolboxChildLists.ToolboxType = Gallanex.UI.Designer.ToolboxType.windowsFormsContainerTypes;
            // 
            // myToolboxNewFields
            // 
            this.myToolboxNewFields.DesignerHost = null;
            this.myToolboxNewFields.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.myToolboxNewFields.FormattingEnabled = true;
            this.myToolboxNewFields.ItemHeight = 18;
            this.myToolboxNewFields.Items.AddRange(new object[] {
            resources.GetObject("myToolboxNewFields.Items"),
            resources.GetObject("myToolboxNewFields.Items1"),
            resources.GetObject("myToolboxNewFields.Items2"),
            resources.GetObject("myToolboxNewFields.Items3"),
            resources.GetObject("myToolboxNewFields.Items4")});
            this.myToolboxNewFields.Location = new System.Drawing.Point(19, 47);
            this.myToolboxNewFields.Name = "myToolboxNewFields";
            this.myToolboxNewFields.Size = new System.Drawing.Size(220, 40);
            this.myToolboxNewFields.TabIndex = 2;
            this.myToolboxNewFields.ToolboxType = Gallanex.UI.Designer.ToolboxType.ACTNewFieldToolTypes;
            // 
            // pnlInfo
            // 
            this.pnlInfo.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(220)))), ((int)(((byte)(230)))), ((int)(((byte)(240)))));
            this.pnlInfo.Controls.Add(this.cboControlTypes);
            this.pnlInfo.Controls.Add(this.Label1);
            this.pnlInfo.Controls.Add(this.Label2);
            this.pnlInfo.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlInfo.Location = new System.Drawing.Point(0, 0);
            this.pnlInfo.Name = "pnlInfo";
            this.pnlInfo.Size = new System.Drawing.Size(276, 62);
            this.pnlInfo.TabIndex = 7;
            // 
            // cboControlTypes
            // 
            this.cboControlTypes.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.cboControlTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboControlTypes.FormattingEnabled = true;
            this.cboControlTypes.Items.AddRange(new object[] {
            "Field - Existing ",
            "Field - New",
            "List - Child table",
            "List - Parent Table",
            "Controls - Container ",
            "Controls - Generic",
            "Controls - Specialized",
            "Code Snippets"});
            this.cboControlTypes.Location = new System.Drawing.Point(70, 12);
            this.cboControlTypes.Name = "cboControlTypes";
            this.cboControlTypes.Size = new System.Drawing.Size(196, 21);
            this.cboControlTypes.TabIndex = 3;
            this.cboControlTypes.SelectedIndexChanged += new System.EventHandler(this.cboControlTypes_SelectedIndexChanged);
            // 
            // Label1
            // 
            this.Label1.AutoSize = true;
            this.Label1.Location = new System.Drawing.Point(10, 15);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(55, 13);
            this.Label1.TabIndex = 4;
            this.Label1.Text = "Controls";
            // 
            // Label2
            // 
            this.Label2.AutoSize = true;
            this.Label2.Location = new System.Drawing.Point(10, 40);
            this.Label2.Name = "Label2";
            this.Label2.Size = new System.Drawing.Size(276, 13);
            this.Label2.TabIndex = 5;
            this.Label2.Text = "Drag controls onto your form using the mouse.";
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
            this.uiPanelMathFunctions.FloatingLocation = new System.Drawing.Point(-704, 498);
            this.uiPanelMathFunctions.ImageKey = "Math.bmp";
            this.uiPanelMathFunctions.InnerContainer = this.uiPanelMathContainer;
            this.uiPanelMathFunctions.Location = new System.Drawing.Point(280, 576);
            this.uiPanelMathFunctions.Name = "uiPanelMathFunctions";
            this.uiPanelMathFunctions.Size = new System.Drawing.Size(573, 176);
            this.uiPanelMathFunctions.TabIndex = 4;
            this.uiPanelMathFunctions.Text = "Math Functions";
            // 
            // uiPanelMathContainer
            // 
            this.uiPanelMathContainer.Controls.Add(this.GridEX_Functions);
            this.uiPanelMathContainer.Controls.Add(this.Panel1);
            this.uiPanelMathContainer.Location = new System.Drawing.Point(1, 25);
            this.uiPanelMathContainer.Name = "uiPanelMathContainer";
            this.uiPanelMathContainer.Size = new System.Drawing.Size(571, 150);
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
            this.Panel1.Size = new System.Drawing.Size(571, 32);
            this.Panel1.TabIndex = 2;
            // 
            // UiBtnColors
            // 
            this.UiBtnColors.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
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
            resources.GetObject("myToolboxCustom.Items"),
            resources.GetObject("myToolboxCustom.Items1"),
            resources.GetObject("myToolboxCustom.Items2"),
            resources.GetObject("myToolboxCustom.Items3"),
            resources.GetObject("myToolboxCustom.Items4")});
            this.myToolboxCustom.Location = new System.Drawing.Point(0, 0);
            this.myToolboxCustom.Name = "myToolboxCustom";
            this.myToolboxCustom.Size = new System.Drawing.Size(360, 256);
            this.myToolboxCustom.TabIndex = 2;
            this.myToolboxCustom.ToolboxType = Gallanex.UI.Designer.ToolboxType.ACTNewFieldToolTypes;
            // 
            // tabControl2
            // 
            this.tabControl2.AllowDrop = true;
            this.tabControl2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tabControl2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.tabControl2.Location = new System.Drawing.Point(280, 87);
            this.tabControl2.Name = "tabControl2";
            this.tabControl2.SelectedIndex = 0;
            this.tabControl2.ShowTabs = true;
            this.tabControl2.Size = new System.Drawing.Size(573, 489);
            this.tabControl2.TabIndex = 6;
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
            // DesignerShell
            // 
            this.ClientSize = new System.Drawing.Size(1169, 752);
            this.Controls.Add(this.tabControl2);
            this.Controls.Add(this.uiPanelCodeSnippets);
            this.Controls.Add(this.uiPanelMathFunctions);
            this.Controls.Add(this.uiPanelExplorer);
            this.Controls.Add(this.uiPanelToolbox);
            this.Controls.Add(this.uiPanelSolution);
            this.Controls.Add(this.uiPanelOutput);
            this.Controls.Add(this.uiPanelProperties);
            this.Controls.Add(this.TopRebar1);
            this.Font = new System.Drawing.Font("Verdana", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MinimizeBox = false;
            this.Name = "DesignerShell";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Customized Form - Gallanex Toolkit";
            this.Load += new System.EventHandler(this.DesignerShell_Load);
            ((System.ComponentModel.ISupportInitialize)(this.BottomRebar1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiCommandManager1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiToolbar)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiToolbarLayout)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiMenuBar)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.LeftRebar1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.RightRebar1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TopRebar1)).EndInit();
            this.TopRebar1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.GridEX_Functions)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelManager1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelProperties)).EndInit();
            this.uiPanelProperties.ResumeLayout(false);
            this.uiPanelPropertiesContainer.ResumeLayout(false);
            this.panel3.ResumeLayout(false);
            this.pnlPropertiesTop.ResumeLayout(false);
            this.pnlPropertiesTop.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelOutput)).EndInit();
            this.uiPanelOutput.ResumeLayout(false);
            this.uiPanelOutputContainer.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelSolution)).EndInit();
            this.uiPanelSolution.ResumeLayout(false);
            this.uiPanelSolutionContainer.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.uiPanelToolbox)).EndInit();
            this.uiPanelToolbox.ResumeLayout(false);
            this.uiPanelInfoContainer.ResumeLayout(false);
            this.pnlToolbaxes.ResumeLayout(false);
            this.panel2.ResumeLayout(false);
            this.pnlInfo.ResumeLayout(false);
            this.pnlInfo.PerformLayout();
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
            this.ResumeLayout(false);

        }
    }
}
