// Stands in for Janus.Windows.CalendarCombo.BorderStyle: the border drawn around a calendar combo.
namespace Janus.Windows.CalendarCombo
{
    public enum BorderStyle { Flat, FlatThin, Sunken, None, RaisedThin, Office, Office2007 }
}
