// Stands in for Janus.Web.GridEX.EditControls.CalendarCombo.CalendarCombo (outside code that can't be had): the web
// calendar combo, an ASP.NET web control that renders its date as a text input named "<ID>_value" and reads the date
// posted back under that name.
namespace Janus.Web.GridEX.EditControls.CalendarCombo
{
    public class CalendarCombo : System.Web.UI.WebControls.WebControl, System.Web.UI.IPostBackDataHandler
    {
        public CalendarCombo() : base(System.Web.UI.HtmlTextWriterTag.Span) { }

        /// <summary>The date shown.</summary>
        public System.DateTime Value
        {
            get { object v = ViewState["Value"]; return v == null ? System.DateTime.Today : (System.DateTime)v; }
            set { ViewState["Value"] = value; }
        }

        protected override void OnPreRender(System.EventArgs e)
        {
            base.OnPreRender(e);
            if (Page != null) Page.RegisterRequiresPostBack(this);
        }

        protected override void RenderContents(System.Web.UI.HtmlTextWriter writer)
        {
            writer.Write("<input name=\"" + ID + "_value\" type=\"text\" value=\"" +
                System.Web.HttpUtility.HtmlAttributeEncode(Value.ToString("d", System.Globalization.CultureInfo.CurrentCulture)) + "\" />");
        }

        public bool LoadPostData(string postDataKey, System.Collections.Specialized.NameValueCollection postCollection)
        {
            System.DateTime posted;
            string text = postCollection[ID + "_value"];
            if (text == null || !System.DateTime.TryParse(text, out posted) || posted == Value) return false;
            Value = posted;
            return true;
        }

        public void RaisePostDataChangedEvent() { }
    }
}
