// Stands in for DevExpress.XtraReports.UI.ExpressionBinding (outside code that can't be had): a control's property
// bound to an expression, evaluated at an event (as BeforePrint).
namespace DevExpress.XtraReports.UI
{
    public class ExpressionBinding
    {
        public ExpressionBinding(string eventName, string propertyName, string expression)
        {
            EventName = eventName;
            PropertyName = propertyName;
            Expression = expression;
        }

        public string EventName { get; set; }
        public string PropertyName { get; set; }
        public string Expression { get; set; }
    }
}
