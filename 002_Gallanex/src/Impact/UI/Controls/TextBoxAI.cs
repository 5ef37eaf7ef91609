namespace Impact.UI.Controls
{
    /// <summary>
    /// The AI studio's text box (the prompt, button text and registration fields). Written from its callers,
    /// which use only what a WinForms TextBox has: no folder holds it.
    /// </summary>
    public class TextBoxAI : System.Windows.Forms.TextBox
    {
    }
}
