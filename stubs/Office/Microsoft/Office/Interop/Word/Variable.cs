// Stands in for Microsoft.Office.Interop.Word.Variable: a named value stored in a document.
namespace Microsoft.Office.Interop.Word
{
    public class Variable
    {
        internal Variable(Application application, string name, string value) { Application = application; Name = name; Value = value; }

        public Application Application { get; }
        public string Name { get; }
        public string Value { get; set; }

        /// <summary>The document's variables that hold it.</summary>
        internal Variables Owner;

        /// <summary>Removes the variable from its document.</summary>
        public void Delete() { if (Owner != null) Owner.Remove(this); }
    }
}
