namespace CustomAIControls
{
    /// <summary>
    /// The base of the AI Studio's buttons (ButtonButton, ButtonEvent, ButtonToolbar, ButtonReport): a button that
    /// carries its script, prompt, field and event settings and what the designer may do with it.
    /// Written from its callers: no folder holds it.
    /// </summary>
    public class ButtonAI : DevExpress.XtraEditors.SimpleButton
    {
        /// <summary>What the designer may do with the button.</summary>
        public class ButtonCapabilities
        {
            public bool CanResize { get; set; }
            public bool CanDrag { get; set; }
            public bool CanSelect { get; set; }
        }

        private readonly ButtonCapabilities capabilities = new ButtonCapabilities();
        private string buttonName;
        private bool isSelected;

        public ButtonCapabilities Capabilities { get { return capabilities; } }

        public string OriginalPrompt { get; set; }
        public string ACTCodeSnippet { get; set; }
        public string ACTField { get; set; }
        public bool AIEnabled { get; set; }
        public string EntityName { get; set; }
        public string EventName { get; set; }
        public Enumerators.AiDesignMode EventType { get; set; }

        /// <summary>The layout entry the button was made from (ButtonLayoutInfo), and the settings it keeps.</summary>
        public System.Guid ID { get; set; }
        public string LayoutName { get; set; }
        public string EntityType { get; set; }
        public string TableName { get; set; }
        public string TriggerFieldName { get; set; }
        public System.Guid UserID { get; set; }
        public string DatabaseName { get; set; }
        public bool OnNavigate { get; set; }
        public bool IsActive { get; set; }
        public PreferencesAI Preferences { get; set; }

        /// <summary>When the script runs by itself (a layout entry's run settings) and the button's place in the run order.</summary>
        public bool IsRunStartup { get; set; }
        public bool IsRunShutdown { get; set; }
        public bool IsActiveFieldChanged { get; set; }
        public bool IsActiveFormClose { get; set; }
        public bool IsActiveFormOpen { get; set; }
        public bool IsRunSchedule { get; set; }
        public string IsRunScheduleFileName { get; set; }
        public int OrderID { get; set; }

        /// <summary>The formula, function, results/override field and rule texts a layout entry keeps (ButtonLayoutInfo).</summary>
        public string FormulaText { get; set; }
        public string FunctionText { get; set; }
        public string ResultsFieldText { get; set; }
        public string OverrideFieldText { get; set; }
        public string RuleCondition { get; set; }
        public string RuleAction { get; set; }
        public System.DateTime Create_Date { get; set; }
        public System.DateTime Edit_Date { get; set; }

        /// <summary>Set by the designer toolbar's templates; nothing reads it.</summary>
        public bool ButtonEnabled { get; set; }

        /// <summary>The record source of the suite's entity controls; the designer's templates have none.</summary>
        public System.Windows.Forms.BindingSource EntityBindingSource { get; set; }
        public Act.Framework.CustomEntities.CustomSubEntityManager<Gallanex.Common.Classes.CustomSubEntityGallanex> EntityManager { get; set; }

        /// <summary>
        /// The layout entry of the button as it stands: what the designer overlay saves of it, with its place, size,
        /// stacking order and image (the overlay's undo, copy and paste rebuild buttons from it).
        /// </summary>
        public ButtonLayoutInfo CreateLayoutInfoFromButton()
        {
            var info = ButtonHelpers.CreateLayoutInfoFromButton(this);
            info.ButtonName = ButtonName;
            info.EventType = EventType;
            info.EventName = EventName;
            info.LayoutName = LayoutName;
            info.EntityType = EntityType;
            info.TableName = TableName;
            info.TriggerFieldName = TriggerFieldName;
            info.UserID = UserID;
            info.DatabaseName = DatabaseName;
            info.OnNavigate = OnNavigate;
            info.IsActive = IsActive;
            info.IsRunStartup = IsRunStartup;
            info.IsRunShutdown = IsRunShutdown;
            info.IsActiveFieldChanged = IsActiveFieldChanged;
            info.IsActiveFormClose = IsActiveFormClose;
            info.IsActiveFormOpen = IsActiveFormOpen;
            info.IsRunSchedule = IsRunSchedule;
            info.IsRunScheduleFileName = IsRunScheduleFileName;
            info.OrderID = OrderID;
            info.FormulaText = FormulaText;
            info.FunctionText = FunctionText;
            info.ResultsFieldText = ResultsFieldText;
            info.OverrideFieldText = OverrideFieldText;
            info.RuleCondition = RuleCondition;
            info.RuleAction = RuleAction;
            info.Left = Left;
            info.Top = Top;
            info.ZIndex = Parent == null ? 0 : Parent.Controls.GetChildIndex(this);
            return info;
        }

        /// <summary>The width of the band along the button's edges that resizes it in the designer.</summary>
        private const int ResizeBand = 6;

        /// <summary>The edge or corner of the button under a point of its client area (None inside the band).</summary>
        public Enumerators.ResizeHandle GetResizeHandle(System.Drawing.Point p)
        {
            bool left = p.X < ResizeBand, right = p.X >= Width - ResizeBand;
            bool top = p.Y < ResizeBand, bottom = p.Y >= Height - ResizeBand;
            if (top && left) return Enumerators.ResizeHandle.TopLeft;
            if (top && right) return Enumerators.ResizeHandle.TopRight;
            if (bottom && left) return Enumerators.ResizeHandle.BottomLeft;
            if (bottom && right) return Enumerators.ResizeHandle.BottomRight;
            if (top) return Enumerators.ResizeHandle.Top;
            if (bottom) return Enumerators.ResizeHandle.Bottom;
            if (left) return Enumerators.ResizeHandle.Left;
            if (right) return Enumerators.ResizeHandle.Right;
            return Enumerators.ResizeHandle.None;
        }

        /// <summary>True for a button the designer's toolbar has just made, until the script editor has set it up.</summary>
        public bool RunWizard { get; set; }

        /// <summary>The button's name, which is also the text it shows.</summary>
        public string ButtonName
        {
            get { return buttonName; }
            set { buttonName = value; Text = value; }
        }

        /// <summary>The ACT! window and database the button works on (none while it is a designer template).</summary>
        public Act.UI.ActApplication HostApplication { get; set; }
        public Act.Framework.ActFramework HostFramework { get; set; }

        /// <summary>Whether the designer is active over the button.</summary>
        public bool ImpactDesignerMode { get; set; }

        /// <summary>What a click does outside the designer; the buttons override it.</summary>
        protected virtual void OnButtonClick() { }

        protected override void OnClick(System.EventArgs e)
        {
            base.OnClick(e);
            if (!ImpactDesignerMode) OnButtonClick();
        }

        /// <summary>Whether the designer has the button selected; a change repaints it.</summary>
        public bool IsSelected
        {
            get { return isSelected; }
            set
            {
                if (isSelected == value) return;
                isSelected = value;
                Invalidate();
            }
        }
    }
}
