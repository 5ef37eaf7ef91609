// Stands in for DevExpress.CodeParser.TokenCategoryHelperFactory (outside code that can't be had): hands out the tokenizer for a file extension (C# only here; null for others).
namespace DevExpress.CodeParser
{
    public static class TokenCategoryHelperFactory
    {
        public static ITokenCategoryHelper CreateHelperForFileExtensions(string extension)
        {
            return string.Equals(extension, ".cs", System.StringComparison.OrdinalIgnoreCase) ? new CSharpTokenCategoryHelper() : null;
        }
    }
}
