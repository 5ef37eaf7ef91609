// Stands in for DevExpress.CodeParser.ITokenCategoryHelper (outside code that can't be had): splits source text into categorized tokens.
namespace DevExpress.CodeParser
{
    public interface ITokenCategoryHelper
    {
        TokenCollection GetTokens(string code);
    }
}
