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
