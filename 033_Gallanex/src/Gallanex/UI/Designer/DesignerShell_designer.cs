/*
 * Holds the state of the designer window form: standard Windows Forms controls, Janus command-bar
 * commands, rebars, docking panels and tabs, several toolbox instances, and a few data fields for
 * paths, the host framework, the edited entity and preferences. None of the fields has an
 * initializer, so each reference-type field stays null until code elsewhere in this partial class
 * assigns it, and dereferencing one before then throws a NullReferenceException. Most fields are
 * private. The status bar, entity descriptor and entity name are public, and the math-function
 * grid, its buttons, the labels and the combo boxes are internal, so other types in the same
 * assembly can reach them.
 */
namespace Gallanex.UI.Designer
{
    using System.ComponentModel;
    using System.Resources;
    using System.Web;
    using System.Windows.Forms;
    using Janus.Windows.GridEX;
    using Janus.Windows.UI;
    using Janus.Windows.UI.CommandBars;
    using Janus.Windows.UI.Dock;
    using Janus.Windows.UI.Tab;
    using ToolboxLibrary;    
    using Gallanex.Common.Classes;
    using ToolboxLibrary.Common;
    using System.Drawing.Drawing2D;
    using GenericFunctions = Gallanex.Common.Utilities.GenericFunctions;
    using Janus.Windows.EditControls;

    /// <summary>
    ///DesignerShell is a Windows Form containing all elements  that
    ///comprise the Act! Designer.
    ///</summary>
    public partial class DesignerShell : System.Windows.Forms.Form
    {
        /// <summary>
        /// Public and writable, so any code holding a reference to the form can use or even replace
        /// the status bar directly, without going through a member of this class.
        /// </summary>
        public System.Windows.Forms.StatusBar StatusBar;
        /// <summary>
        /// The property grid is the standard Windows Forms control that displays and edits the
        /// public properties of whatever object is assigned to its SelectedObject property. The
        /// solution explorer and output window use the program's own tool-window types.
        /// </summary>
        private Gallanex.UI.Designer.ToolWindows.SolutionExplorer solutionExplorer1;
        private System.Windows.Forms.PropertyGrid propertyGrid1;
        private Gallanex.UI.Designer.ToolWindows.OutputWindow OutputWindow;

        /// <summary>
        /// The command manager is the Janus component that owns UICommand objects and command bars.
        /// The four UIRebar fields are the strips that command bars dock into along the form's
        /// edges.
        /// </summary>
        private Janus.Windows.UI.CommandBars.UICommandManager uiCommandManager1;
        private Janus.Windows.UI.CommandBars.UIRebar BottomRebar1;
        private Janus.Windows.UI.CommandBars.UIRebar LeftRebar1;
        private Janus.Windows.UI.CommandBars.UIRebar RightRebar1;
        private Janus.Windows.UI.CommandBars.UIRebar TopRebar1;
        /// <summary>
        /// Menu commands come in families that share a base name and differ by a numeric suffix,
        /// such as mnuFile through mnuFile3 or mnuEditCut through mnuEditCut4. Each one is a
        /// separate field, so code that must reach every copy of a command has to name each of
        /// them.
        /// </summary>
        private Janus.Windows.UI.CommandBars.UICommand mnuFile;
        private Janus.Windows.UI.CommandBars.UICommand mnuEdit;
        private Janus.Windows.UI.CommandBars.UICommand mnuView;
        private Janus.Windows.UI.CommandBars.UICommand mnuHelp;
        private Janus.Windows.UI.CommandBars.UICommand mnuFile1;
        private Janus.Windows.UI.CommandBars.UICommand mnuEdit1;
        private Janus.Windows.UI.CommandBars.UICommand mnuView1;
        private Janus.Windows.UI.CommandBars.UICommand mnuTools1;
        private Janus.Windows.UI.CommandBars.UICommand mnuHelp1;
        /// <summary>
        /// uiMenuBar, uiToolbar and uiToolbarLayout are the only three UICommandBar fields in the
        /// class.
        /// </summary>
        private Janus.Windows.UI.CommandBars.UICommandBar uiMenuBar;
        private Janus.Windows.UI.CommandBars.UICommand mnuFile2;
        private Janus.Windows.UI.CommandBars.UICommand mnuEdit2;
        private Janus.Windows.UI.CommandBars.UICommand mnuView2;
        private Janus.Windows.UI.CommandBars.UICommand mnuHelp2;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditCut;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditCopy;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditPaste;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditDelete;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditAlignLefts;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditAlignCenters;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditAlignRights;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditAlignTops;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditAlignMiddles;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditAlignBottoms;
        private Janus.Windows.UI.CommandBars.UICommand mnuViewToolbox;
        private Janus.Windows.UI.CommandBars.UICommand mnuViewProperties;
        /// <summary>
        /// Separators are ordinary UICommand fields like the menu entries. Their numbers run from
        /// Separator1 to Separator44 but skip Separator27 and Separator37, so the next free number
        /// cannot be taken from the highest one alone.
        /// </summary>
        private Janus.Windows.UI.CommandBars.UICommand Separator2;
        private Janus.Windows.UI.CommandBars.UICommand Separator3;
        private Janus.Windows.UI.CommandBars.UICommand Separator4;
        private Janus.Windows.UI.CommandBars.UICommand Separator5;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditCut1;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditCopy1;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditPaste1;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditDelete1;
        private Janus.Windows.UI.CommandBars.UICommand Separator6;
        private Janus.Windows.UI.CommandBars.UICommand mnuViewToolbox1;
        private Janus.Windows.UI.CommandBars.UICommand mnuViewProperties1;
        private Janus.Windows.UI.CommandBars.UICommand Separator7;
        private Janus.Windows.UI.CommandBars.UICommand Separator8;
        private Janus.Windows.UI.CommandBars.UICommand Separator9;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditUndo1;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditRedo1;
        private Janus.Windows.UI.CommandBars.UICommand Separator10;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditUndo;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditRedo;
        /// <summary>
        /// The solution, properties and output panels each have a matching UIPanelInnerContainer
        /// field. In Janus docking, a panel's child controls are placed in its inner container
        /// rather than directly in the panel.
        /// </summary>
        private Janus.Windows.UI.Dock.UIPanel uiPanelSolution;
        private Janus.Windows.UI.Dock.UIPanelInnerContainer uiPanelSolutionContainer;
        private Janus.Windows.UI.Dock.UIPanelManager uiPanelManager1;
        private Janus.Windows.UI.Dock.UIPanel uiPanelProperties;
        private Janus.Windows.UI.Dock.UIPanelInnerContainer uiPanelPropertiesContainer;
        private Janus.Windows.UI.Dock.UIPanel uiPanelOutput;
        private Janus.Windows.UI.Dock.UIPanelInnerContainer uiPanelOutputContainer;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditCut2;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditCopy2;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditPaste2;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditDelete2;
        private Janus.Windows.UI.CommandBars.UICommand Separator1;
        private Janus.Windows.UI.CommandBars.UICommand Separator12;
        private Janus.Windows.UI.CommandBars.UICommandBar uiToolbar;
        private Janus.Windows.UI.CommandBars.UICommand Separator13;
        private Janus.Windows.UI.CommandBars.UICommand Separator14;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditCut3;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditCopy3;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditPaste3;
        private Janus.Windows.UI.CommandBars.UICommand Separator17;
        private Janus.Windows.UI.CommandBars.UICommand mnuViewToolbox2;
        /// <summary>
        /// The layout commands without a suffix are declared here in alphabetical order.
        /// mnuVertSpaceMakeEqual, which belongs to this set, is declared further down after its
        /// suffixed copy.
        /// </summary>
        private Janus.Windows.UI.CommandBars.UICommand mnuBringToFront;
        private Janus.Windows.UI.CommandBars.UICommand mnuCenterHorizontally;
        private Janus.Windows.UI.CommandBars.UICommand mnuCenterVertically;
        private Janus.Windows.UI.CommandBars.UICommand mnuHorizSpaceConcatenate;
        private Janus.Windows.UI.CommandBars.UICommand mnuHorizSpaceDecrease;
        private Janus.Windows.UI.CommandBars.UICommand mnuHorizSpaceIncrease;
        private Janus.Windows.UI.CommandBars.UICommand mnuHorizSpaceMakeEqual;
        private Janus.Windows.UI.CommandBars.UICommand mnuSendToBack;
        private Janus.Windows.UI.CommandBars.UICommand mnuSizeToControl;
        private Janus.Windows.UI.CommandBars.UICommand mnuSizeToControlHeight;
        private Janus.Windows.UI.CommandBars.UICommand mnuSizeToControlWidth;
        private Janus.Windows.UI.CommandBars.UICommand mnuTabOrder;
        private Janus.Windows.UI.CommandBars.UICommand mnuVertSpaceConcatenate;
        private Janus.Windows.UI.CommandBars.UICommand mnuVertSpaceDecrease;
        private Janus.Windows.UI.CommandBars.UICommand mnuVertSpaceIncrease;
        /// <summary>
        /// The suffixed alignment, sizing, spacing, centering, z-order and tab-order commands
        /// declared after this toolbar field are interleaved with separator fields.
        /// </summary>
        private Janus.Windows.UI.CommandBars.UICommandBar uiToolbarLayout;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditAlignLefts2;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditAlignCenters2;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditAlignRights2;
        private Janus.Windows.UI.CommandBars.UICommand Separator15;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditAlignTops2;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditAlignMiddles2;
        private Janus.Windows.UI.CommandBars.UICommand mnuEditAlignBottoms2;
        private Janus.Windows.UI.CommandBars.UICommand Separator16;
        private Janus.Windows.UI.CommandBars.UICommand mnuSizeToControlWidth1;
        private Janus.Windows.UI.CommandBars.UICommand mnuSizeToControlHeight1;
        private Janus.Windows.UI.CommandBars.UICommand mnuSizeToControl1;
        private Janus.Windows.UI.CommandBars.UICommand Separator19;
        private Janus.Windows.UI.CommandBars.UICommand mnuHorizSpaceMakeEqual1;
        private Janus.Windows.UI.CommandBars.UICommand mnuHorizSpaceIncrease1;
        private Janus.Windows.UI.CommandBars.UICommand mnuHorizSpaceDecrease1;
        private Janus.Windows.UI.CommandBars.UICommand mnuHorizSpaceConcatenate1;
        private Janus.Windows.UI.CommandBars.UICommand Separator20;
        private Janus.Windows.UI.CommandBars.UICommand mnuVertSpaceMakeEqual1;
        private Janus.Windows.UI.CommandBars.UICommand mnuVertSpaceIncrease1;
        private Janus.Windows.UI.CommandBars.UICommand mnuVertSpaceDecrease1;
        private Janus.Windows.UI.CommandBars.UICommand mnuVertSpaceConcatenate1;
        private Janus.Windows.UI.CommandBars.UICommand mnuVertSpaceMakeEqual;
        private Janus.Windows.UI.CommandBars.UICommand Separator21;
        private Janus.Windows.UI.CommandBars.UICommand mnuCenterVertically1;
        private Janus.Windows.UI.CommandBars.UICommand mnuCenterHorizontally1;
        private Janus.Windows.UI.CommandBars.UICommand Separator22;
        private Janus.Windows.UI.CommandBars.UICommand mnuBringToFront1;
        private Janus.Windows.UI.CommandBars.UICommand mnuSendToBack1;
        private Janus.Windows.UI.CommandBars.UICommand Separator23;
        private Janus.Windows.UI.CommandBars.UICommand mnuTabOrder1;
        private Janus.Windows.UI.CommandBars.UICommand Separator24;
        private MyTabControl tabControl2;
        private Janus.Windows.UI.CommandBars.UICommand Separator25;
        private Janus.Windows.UI.Dock.UIPanel uiPanelExplorer;
        private Janus.Windows.UI.Dock.UIPanelInnerContainer uiPanelExplorerContainer;

        private QuickProperties PropertiesQuick1;
        /// <summary>
        /// Initialize the toolbox to be filled with Lists for parent tables
        /// </summary>
        private MyToolbox myToolboxParentLists;
        /// <summary>
        /// Initialize the toolbox to be filled with Lists for child tables
        /// </summary>
        private MyToolbox myToolboxChildLists;
        /// <summary>
        /// Initialize the toolbox to be filled with existing fields such as Primary Key,
        /// Email fields, etc
        /// </summary>
        private MyToolbox myToolboxExistingField;
        private Janus.Windows.UI.CommandBars.UICommand Separator26;
        private Janus.Windows.UI.CommandBars.UICommand mnuTabOrder2;
        private Janus.Windows.UI.Dock.UIPanelInnerContainer uiPanel0Container;
        /// <summary>
        /// toolbox3 is the only field whose type is ToolboxLibrary.Toolbox itself. The nine other
        /// toolbox fields in the class all use MyToolbox.
        /// </summary>
        private ToolboxLibrary.Toolbox toolbox3;
		/// <summary>
		/// Toolbox to store custom controls
		/// </summary>
		private MyToolbox myToolboxCustom;
        /// <summary>
        /// The math-functions feature is spread over four command fields, mnuViewMathFunctions
        /// through mnuViewMathFunctions3, together with a docking panel, its container, a GridEX
        /// grid and four buttons.
        /// </summary>
        private Janus.Windows.UI.CommandBars.UICommand mnuViewMathFunctions;
        private UIPanel uiPanelMathFunctions;
        private UIPanelInnerContainer uiPanelMathContainer;
        private UICommand mnuViewMathFunctions1;
        /// <summary>
        /// GridEX_Functions, Panel1 and the four UIButton fields are internal rather than private.
        /// Narrowing them to private would stop any code outside this class that uses them from
        /// compiling.
        /// </summary>
        internal GridEX GridEX_Functions;
        internal System.Windows.Forms.Panel Panel1;
        internal UIButton UiBtnColors;
        internal UIButton UiBtnDelete;
        internal UIButton UiBtnNew;
        internal UIButton UiBtnEdit;
        private UICommand mnuViewMathFunctions2;
        private MyToolbox myToolboxNewFields;
        /// <summary>
        /// Of these four generically named panels, only uiPanel0 has a container field named after
        /// it (uiPanel0Container). The uiPanelInfoContainer field is not tied to any of them by
        /// name.
        /// </summary>
        private UIPanel uiPanel0;
        private UIPanel uiPanel1;
        private UIPanel uiPanel2;
        private UIPanel uiPanelToolbox;
        private UIPanelInnerContainer uiPanelInfoContainer;

        /// <summary>
        /// A second run of menu fields, following the same base-plus-suffix naming, covers file
        /// saving and closing, selection, undo-all, tab order, help, about, options and table and
        /// field views.
        /// </summary>
        private UICommand Separator11;
        private UICommand mnuViewToolbar;
        private UICommand mnuClose2;
        private UICommand mnuSave2;
        private UICommand Separator31;
        private UICommand mnuEditCut4;
        private UICommand mnuEditCopy4;
        private UICommand mnuEditPaste4;
        private UICommand Separator32;
        private UICommand mnuViewToolbox3;
        private UICommand Separator33;
        private UICommand mnuViewProperties2;
        private UICommand Separator34;
        private UICommand Separator35;
        private UICommand mnuViewMathFunctions3;
        private UICommand Separator36;
        private UICommand mnuViewTable1;
        private UICommand mnuEditAlignLefts1;
        private UICommand mnuEditAlignCenters1;
        private UICommand mnuEditAlignRights1;
        private UICommand Separator38;
        private UICommand mnuEditAlignTops1;
        private UICommand mnuEditAlignMiddles1;
        private UICommand mnuEditAlignBottoms1;
        private UICommand Separator39;
        private UICommand Separator40;
        private UICommand Separator41;
        private UICommand Separator42;
        private UICommand Separator43;
        private UICommand Separator44;
        private UICommand mnuViewTabOrder2;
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
        private UICommand Separator28;
        private UICommand mnuViewTabOrder1;
        private UICommand Separator29;
        private UICommand mnuGeneralOptions1;
        private UICommand mnuViewHelp1;
        private UICommand Separator30;
        private UICommand mnuViewAbout1;
        private UICommand mnuViewTable;
        private UICommand mnuViewField;
        /// <summary>
        /// A Windows Forms ImageList holds images that other controls can reference by index or
        /// key, so reordering its images changes which picture every index-based reference shows.
        /// </summary>
        private System.Windows.Forms.ImageList smallImageList;
        /// <summary>
        /// These labels and the combo boxes below are internal. cboControlTypes, cboPropertyType
        /// and cboControlsOnDesigner are separate ComboBox instances, and their items are not
        /// populated by anything declared in these fields.
        /// </summary>
        internal Label Label2;
        internal Label Label1;
        internal ComboBox cboControlTypes;
        /// <summary>
        /// The panel field names are used exactly as spelled, including pnlToolbaxes. A rename has
        /// to change every reference to it in the partial class.
        /// </summary>
        private Panel pnlPropertiesTop;
        private Panel pnlInfo;
        private Panel pnlToolbaxes;
        internal ComboBox cboPropertyType;
        internal Label label4;
        internal Label label3;

        private MyToolbox myToolboxCodeSnippets;
        private Panel panel2;
        private Panel panel3;
        internal ComboBox cboControlsOnDesigner;
        private UIPanel uiPanelCodeSnippets;
        private UIPanelInnerContainer uiPanelCodeSnippetsContainer;
        /// <summary>
        /// The tab control has five page fields and there are five RichTextBox fields. The names
        /// alone do not show which box sits on which page, so the code that adds them has to be
        /// checked before one is edited.
        /// </summary>
        private UITab uiTab1;
        private UITabPage uiTabFormOpen;
        private UITabPage uiTabFormClose;
        private UITabPage uiTabBeforeSave;
        private UITabPage uiTabAfterSave;
        private UITabPage uiTabBeforeDelete;
        private RichTextBox richTextBox1;
        private RichTextBox richTextBox2;
        private RichTextBox richTextBox3;
        private RichTextBox richTextBox4;
        private RichTextBox richTextBox5;
        /// <summary>
        /// The code-snippets command exists as three separate fields, the base command and the
        /// suffixes 1 and 2, matching the family pattern used for the other menu commands.
        /// </summary>
        private UICommand mnuViewCodeSnippets1;
        private UICommand mnuViewCodeSnippets;
        private UICommand mnuViewCodeSnippets2;

        private MyToolbox myToolboxSpecializedControls;
        private MyToolbox myToolboxContainerControls;
        /// <summary>
        /// Creating a table and Save As each have a base command field and one suffixed copy.
        /// </summary>
        private UICommand mnuViewTableCreate1;
        private UICommand mnuViewTableCreate;
        private UICommand mnuSaveAs1;
        private UICommand mnuSaveAs;
		/// <summary>
		/// Toolbox that houses the generic controls
		/// </summary>
		private MyToolbox myToolboxGenericControls;



		/// <summary>
		/// Both path strings have no initializer, so each is null rather than an empty string until
		/// it is assigned. Any code that combines one with a file name or passes it to file APIs
		/// must handle the null case first.
		/// </summary>
		private string defaultPath;
        private string sDSMathFunctionsNameandPath;

        /// <summary>
        /// A private reference to the host framework object. Because it starts out null, any member
        /// that calls through it depends on an earlier assignment having already run.
        /// </summary>
        private Act.Framework.ActFramework HostFramework;

        /// <summary>
        /// EntityDescriptor and Entityname are public, independent fields, so any holder of the
        /// form can replace either one at any time. Nothing here keeps the name consistent with the
        /// descriptor, so code that changes one has to update the other.
        /// </summary>
        public Act.Framework.CustomEntities.CustomEntityDescriptor EntityDescriptor;
        public string Entityname;
        /// <summary>
        /// A typed dataset from the program's Components namespace. Like the other fields it stays
        /// null until it is created, so preference reads must wait until that has happened.
        /// </summary>
        private Gallanex.UI.Designer.Components.PreferencesDataSet DesignerPreferences;
    }
}
