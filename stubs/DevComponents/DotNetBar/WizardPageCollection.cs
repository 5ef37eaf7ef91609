// Stands in for DevComponents.DotNetBar.WizardPageCollection (outside code that can't be had): the pages of a
// Wizard, in the order it shows them.
using System.Collections.Generic;

namespace DevComponents.DotNetBar
{
    public class WizardPageCollection : List<WizardPage>
    {
        private readonly Wizard owner;

        internal WizardPageCollection(Wizard owner) { this.owner = owner; }

        public new void Add(WizardPage page) { base.Add(page); owner.PageAdded(page); }

        public void AddRange(WizardPage[] pages) { foreach (WizardPage p in pages) Add(p); }
    }
}
