// Stands in for Act.UI.LayoutDesigner.LayoutFileInfo (outside code that can't be had): the type that the project's declarations name.
namespace Act.UI.LayoutDesigner
{
    public class LayoutFileInfo
    {
        public LayoutFileInfo() { }

        internal LayoutFileInfo(string fileName, LayoutType layoutType) { this.fileName = fileName; this.layoutType = layoutType; }

        /// <summary>The layout file (its full path).</summary>
        public string fileName;

        /// <summary>The kind of record the layout shows.</summary>
        public LayoutType layoutType;

        /// <summary>The layout's name: its file's name without folder and extension (empty without a file).</summary>
        public string layoutName { get { return string.IsNullOrEmpty(fileName) ? string.Empty : System.IO.Path.GetFileNameWithoutExtension(fileName); } }
    }
}
