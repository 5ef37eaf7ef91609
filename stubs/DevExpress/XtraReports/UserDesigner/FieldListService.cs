// Stands in for DevExpress.XtraReports.UserDesigner.FieldListService (outside code that can't be had): gives the designer's field list its images.
namespace DevExpress.XtraReports.UserDesigner
{
    public class FieldListService
    {
        public virtual DevExpress.Utils.ImageCollection CreateImageCollection() { return new DevExpress.Utils.ImageCollection(); }
        public virtual int GetColumnImageIndex(System.ComponentModel.PropertyDescriptor property, string dataMember, bool isList) { return 0; }
    }
}
