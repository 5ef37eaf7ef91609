// Stands in for the code editor of Zoople.HTMLEditControl (outside code that can't be had): the box that holds
// the document's HTML source, where the editor's commands act.
namespace Zoople
{
    public class HTMLCodeEditor : System.Windows.Forms.RichTextBox
    {
        public HTMLCodeEditor()
        {
            DetectUrls = false;
            AcceptsTab = true;
        }

        /// <summary>True: the source can't be changed.</summary>
        public bool Locked
        {
            get { return ReadOnly; }
            set { ReadOnly = value; }
        }

        /// <summary>The tab width as set (in twips, as the designer gives it).</summary>
        public int TabWidth { get; set; } = 720;
    }
}
