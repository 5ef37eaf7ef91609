// Stands in for DevExpress.CodeParser.TokenCollection (outside code that can't be had): the tokens of parsed source text, in order.
namespace DevExpress.CodeParser
{
    public class TokenCollection : System.Collections.Generic.List<Token>
    {
    }
}
