Imports System.IO
Imports Gallanex.Common.Data
Imports Xunit

' The dashboards' SQL statement: a given query is joined with the filter, the record managers and, on
' activities, the rule that leaves cleared activities out.
Public Class DashboardSqlTests

    Public Sub New()
        ' The statement builder logs to the preference folder: keep it out of the real home.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "datatests-config")
        Directory.CreateDirectory(folder)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", folder)
    End Sub

    <Fact>
    Public Sub A_given_query_gets_the_filter_the_managers_and_the_cleared_rule()
        Dim statement As String = SQL.GetDashboardSQLStatement(Nothing, "ACTIVITY", "", "All Dates",
            "[ACTIVITY].[PRIORITY]='High'", "SELECT [ACTIVITY].[REGARDING] FROM ACTIVITY", "ORDER BY [ACTIVITY].[REGARDING]",
            "[ACTIVITY].[RECORD_MANAGER]='Alex Reed'", "", "", "", False)

        Assert.Equal("SELECT [ACTIVITY].[REGARDING] FROM ACTIVITY   WHERE  ([ACTIVITY].[PRIORITY]='High' ) AND ([ACTIVITY].[RECORD_MANAGER]='Alex Reed' )" &
                     " AND [ACTIVITY].[CLEARED]='No' AND  isnull( [ACTIVITY].[CLEARED_DATES] ,'')=''  ORDER BY [ACTIVITY].[REGARDING]", statement)
    End Sub

    <Fact>
    Public Sub No_users_selected_gives_no_statement()
        Assert.Equal(String.Empty, SQL.GetDashboardSQLStatement(Nothing, "CONTACT", "", "All Dates", "", "SELECT * FROM CONTACT", "",
            "No Users Selected", "", "", "", True))
    End Sub

    <Fact>
    Public Sub A_query_without_FROM_is_refused()
        Assert.Equal(String.Empty, SQL.GetDashboardSQLStatement(Nothing, "CONTACT", "", "All Dates", "", "SELECT 1", "", "", "", "", "", True))
    End Sub

End Class
