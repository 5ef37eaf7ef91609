using Gallanex.AI.Reports;
using Xunit;

namespace AI.Tests
{
    /// <summary>A report filter in the criteria language turned into the SQL condition of the report's query.</summary>
    public class ConverterCriteriaToSqlTests
    {
        [Fact]
        public void FilterBecomesSqlOnTheAliasedColumns()
        {
            string sql = ConverterCriteriaToSql.Convert(
                "[City] = 'O''Fallon' And ([State] In ('IL', 'MO') Or Not [Phone] = null) And Contains([Company], 'Tools')", "c");

            Assert.Equal("(c.[City] = 'O''Fallon' AND (c.[State] IN ('IL', 'MO') OR NOT (c.[Phone] IS NULL)) AND c.[Company] LIKE '%' || 'Tools' || '%')", sql);
            Assert.Equal(string.Empty, ConverterCriteriaToSql.Convert("  ", "c"));
            // The report's own query passes no alias: its columns stand unqualified.
            Assert.Equal("[City] = 'Paris'", ConverterCriteriaToSql.Convert("[City] = 'Paris'", null));
        }

        /// <summary>StartsWith becomes its LIKE; a function with no SQL mapping, such as Upper, is refused as unsupported.</summary>
        [Fact]
        public void StartsWithBecomesLikeAndAnUnmappedFunctionIsRefused()
        {
            Assert.Equal("c.[City] LIKE 'Spr' || '%'", ConverterCriteriaToSql.Convert("StartsWith([City], 'Spr')", "c"));
            Assert.Throws<System.NotSupportedException>(() => ConverterCriteriaToSql.Convert("Upper([City]) = 'SPRINGFIELD'", "c"));
        }
    }
}
