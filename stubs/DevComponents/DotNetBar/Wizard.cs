// Stands in for DevComponents.DotNetBar.Wizard (outside code that can't be had): the type that the project's declarations name.
// Shows one of its pages at a time under a header with the page title, and Back, Next, Finish and Cancel buttons
// that raise the page's events (a handler may cancel) and then move between pages.
namespace DevComponents.DotNetBar
{
    public class Wizard : System.Windows.Forms.UserControl
    {
        public event System.EventHandler<System.ComponentModel.CancelEventArgs> FinishButtonClick;
        public event System.EventHandler<System.ComponentModel.CancelEventArgs> CancelButtonClick;

        private readonly System.Windows.Forms.Panel header = new System.Windows.Forms.Panel();
        private readonly System.Windows.Forms.Label title = new System.Windows.Forms.Label();
        private readonly System.Windows.Forms.Panel footer = new System.Windows.Forms.Panel();
        private readonly System.Windows.Forms.Button back = new System.Windows.Forms.Button();
        private readonly System.Windows.Forms.Button next = new System.Windows.Forms.Button();
        private readonly System.Windows.Forms.Button finish = new System.Windows.Forms.Button();
        private readonly System.Windows.Forms.Button cancel = new System.Windows.Forms.Button();
        private int selected = -1;

        public Wizard()
        {
            WizardPages = new WizardPageCollection(this);
            HeaderStyle = new ElementStyle();
            FooterStyle = new ElementStyle();
            header.Dock = System.Windows.Forms.DockStyle.Top;
            header.Height = 60;
            title.Dock = System.Windows.Forms.DockStyle.Fill;
            header.Controls.Add(title);
            footer.Dock = System.Windows.Forms.DockStyle.Bottom;
            footer.Height = 40;
            back.Text = "< Back"; next.Text = "Next >"; finish.Text = "Finish"; cancel.Text = "Cancel";
            int x = 0;
            foreach (var b in new[] { back, next, finish, cancel }) { b.Left = x; b.Top = 8; x += 90; footer.Controls.Add(b); }
            back.Click += delegate { NavigateBack(); };
            next.Click += delegate { NavigateNext(); };
            finish.Click += delegate { ClickFinish(); };
            cancel.Click += delegate { ClickCancel(); };
            Controls.Add(footer);
            Controls.Add(header);
        }

        public WizardPageCollection WizardPages { get; private set; }

        /// <summary>The widths of the Back, Next, Finish and Cancel buttons, laid out left to right in the footer.</summary>
        public int BackButtonWidth { get { return back.Width; } set { back.Width = value; LayoutButtons(); } }
        public int NextButtonWidth { get { return next.Width; } set { next.Width = value; LayoutButtons(); } }
        public int FinishButtonWidth { get { return finish.Width; } set { finish.Width = value; LayoutButtons(); } }
        public int CancelButtonWidth { get { return cancel.Width; } set { cancel.Width = value; LayoutButtons(); } }

        /// <summary>The height of the footer's buttons.</summary>
        public int ButtonHeight
        {
            get { return back.Height; }
            set { foreach (var b in new[] { back, next, finish, cancel }) b.Height = value; footer.Height = System.Math.Max(footer.Height, value + 16); }
        }

        /// <summary>Whether a Help button shows; this footer has none, so the value is only kept.</summary>
        public bool HelpButtonVisible { get; set; }

        private void LayoutButtons()
        {
            int x = 0;
            foreach (var b in new[] { back, next, finish, cancel }) { b.Left = x; x += b.Width + 6; }
        }
        public eWizardStyle ButtonStyle { get; set; }
        public int FinishButtonTabIndex { get { return finish.TabIndex; } set { finish.TabIndex = value; } }
        public string FinishButtonText { get { return finish.Text; } set { finish.Text = value; } }
        public ElementStyle HeaderStyle { get; private set; }
        public ElementStyle FooterStyle { get; private set; }
        public System.Drawing.Font HeaderCaptionFont { get { return title.Font; } set { title.Font = value; } }
        public bool HeaderDescriptionVisible { get; set; }
        public int HeaderHeight { get { return header.Height; } set { header.Height = value; } }
        public System.Drawing.Image HeaderImage { get; set; }
        public eWizardTitleImageAlignment HeaderImageAlignment { get; set; }
        public System.Drawing.Size HeaderImageSize { get; set; }
        public int HeaderTitleIndent { get { return title.Padding.Left; } set { title.Padding = new System.Windows.Forms.Padding(value, 0, 0, 0); } }
        public string LicenseKey { get; set; }

        public WizardPage SelectedPage
        {
            get { return selected >= 0 && selected < WizardPages.Count ? WizardPages[selected] : null; }
            set { int i = WizardPages.IndexOf(value); if (i >= 0) Show(i); }
        }

        internal void PageAdded(WizardPage page)
        {
            page.Visible = false;
            page.Dock = System.Windows.Forms.DockStyle.Fill;
            Controls.Add(page);
            page.BringToFront();
            if (selected < 0) Show(0);
        }

        private void Show(int index)
        {
            for (int i = 0; i < WizardPages.Count; i++) WizardPages[i].Visible = i == index;
            selected = index;
            title.Text = WizardPages[index].PageTitle;
            System.Windows.Forms.Form form = FindForm();
            if (form != null && !string.IsNullOrEmpty(WizardPages[index].FormCaption)) form.Text = WizardPages[index].FormCaption;
            UpdateButtons();
            WizardPages[index].RaiseAfterPageDisplayed();
        }

        internal void UpdateButtons()
        {
            WizardPage p = SelectedPage;
            if (p == null) return;
            bool last = selected == WizardPages.Count - 1;
            back.Enabled = State(p.BackButtonEnabled, selected > 0);
            next.Enabled = State(p.NextButtonEnabled, !last);
            finish.Enabled = State(p.FinishButtonEnabled, last);
            cancel.Enabled = State(p.CancelButtonEnabled, true);
        }

        private static bool State(eWizardButtonState s, bool byDefault)
        {
            return s == eWizardButtonState.Default || s == eWizardButtonState.Auto ? byDefault : s == eWizardButtonState.True;
        }

        /// <summary>The Next button: the page's NextButtonClick, then the next page unless a handler cancelled.</summary>
        public void NavigateNext()
        {
            if (SelectedPage != null && SelectedPage.RaiseNext() && selected < WizardPages.Count - 1) Show(selected + 1);
        }

        /// <summary>The Back button: the page's BackButtonClick, then the page before unless a handler cancelled.</summary>
        public void NavigateBack()
        {
            if (SelectedPage != null && SelectedPage.RaiseBack() && selected > 0) Show(selected - 1);
        }

        /// <summary>The Finish button: the page's FinishButtonClick, then the wizard's.</summary>
        public void ClickFinish()
        {
            if (SelectedPage != null && !SelectedPage.RaiseFinish()) return;
            if (FinishButtonClick != null) FinishButtonClick(this, new System.ComponentModel.CancelEventArgs());
        }

        /// <summary>The Cancel button: the page's CancelButtonClick, then the wizard's.</summary>
        public void ClickCancel()
        {
            if (SelectedPage != null && !SelectedPage.RaiseCancel()) return;
            if (CancelButtonClick != null) CancelButtonClick(this, new System.ComponentModel.CancelEventArgs());
        }
    }
}
