// Stands in for DevComponents.DotNetBar.WizardPage (outside code that can't be had): the type that the project's declarations name.
// One page of a Wizard; the footer buttons of the wizard raise the page's events and follow its button states.
namespace DevComponents.DotNetBar
{
    public class WizardPage : System.Windows.Forms.Panel
    {
        public event System.EventHandler<System.ComponentModel.CancelEventArgs> NextButtonClick;
        public event System.EventHandler AfterPageDisplayed;
        public event System.EventHandler<System.ComponentModel.CancelEventArgs> BackButtonClick;
        public event System.EventHandler<System.ComponentModel.CancelEventArgs> FinishButtonClick;
        public event System.EventHandler<System.ComponentModel.CancelEventArgs> CancelButtonClick;

        private eWizardButtonState next, back, finish, cancel;

        public bool AntiAlias { get; set; }
        public string PageTitle { get; set; }
        /// <summary>The caption the wizard's form takes while this page shows.</summary>
        public string FormCaption { get; set; }
        public string PageDescription { get; set; }

        public eWizardButtonState NextButtonEnabled { get { return next; } set { next = value; Changed(); } }
        public eWizardButtonState BackButtonEnabled { get { return back; } set { back = value; Changed(); } }
        public eWizardButtonState FinishButtonEnabled { get { return finish; } set { finish = value; Changed(); } }
        public eWizardButtonState CancelButtonEnabled { get { return cancel; } set { cancel = value; Changed(); } }

        private void Changed()
        {
            Wizard w = Parent as Wizard ?? (Parent != null ? Parent.Parent as Wizard : null);
            if (w != null) w.UpdateButtons();
        }

        internal bool RaiseNext() { return Raise(NextButtonClick); }
        internal bool RaiseBack() { return Raise(BackButtonClick); }
        internal bool RaiseFinish() { return Raise(FinishButtonClick); }
        internal bool RaiseCancel() { return Raise(CancelButtonClick); }
        internal void RaiseAfterPageDisplayed() { if (AfterPageDisplayed != null) AfterPageDisplayed(this, System.EventArgs.Empty); }

        /// <summary>Raises the event; true when no handler cancelled it.</summary>
        private bool Raise(System.EventHandler<System.ComponentModel.CancelEventArgs> handler)
        {
            var e = new System.ComponentModel.CancelEventArgs();
            if (handler != null) handler(this, e);
            return !e.Cancel;
        }
    }
}
