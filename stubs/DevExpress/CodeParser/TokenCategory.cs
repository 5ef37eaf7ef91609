// Stands in for DevExpress.CodeParser.TokenCategory (outside code that can't be had): the kinds of token a
// source text is split into, for syntax colouring.
namespace DevExpress.CodeParser
{
    public enum TokenCategory
    {
        Text,
        Keyword,
        Operator,
        PreprocessorKeyword,
        String,
        Number,
        Comment,
        XmlComment,
        Identifier,
        Unknown,
        CssComment,
        CssKeyword,
        CssPropertyName,
        CssPropertyValue,
        CssSelector,
        CssStringValue,
        HtmlAttributeName,
        HtmlAttributeValue,
        HtmlComment,
        HtmlElementName,
        HtmlEntity,
        HtmlOperator,
        HtmlServerSideScript,
        HtmlString,
        HtmlTagDelimiter
    }
}
