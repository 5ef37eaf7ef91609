// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.KeywordFormat (outside code that can't be had): the letter case of SQL keywords
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public enum KeywordFormat
    {
        UpperCase,
        LowerCase,
        AsIs
    }
}
