// Stands in for TXTextControl.TextFieldEventArgs (outside code that can't be had): the field an event is about.
namespace TXTextControl
{
    public class TextFieldEventArgs : System.EventArgs
    {
        public TextFieldEventArgs(TextField textField) { TextField = textField; }

        public TextField TextField { get; }
    }
}
