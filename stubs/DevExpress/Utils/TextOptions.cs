// Stands in for DevExpress.Utils.TextOptions (outside code that can't be had): how an appearance lays out its text.
namespace DevExpress.Utils
{
    public class TextOptions
    {
        public HorzAlignment HAlignment { get; set; }
        public VertAlignment VAlignment { get; set; }
        public WordWrap WordWrap { get; set; }
    }
}
