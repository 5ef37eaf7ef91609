Imports System.IO
Imports Xunit

' WinForms under Mono is not safe across threads: the test classes run one after another.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

Public Class ColorRulesTests

    ''' <summary>Logs on to a working copy of the sample data, as the host does.</summary>
    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    ''' <summary>A view's Rules table: the columns the default rules fill.</summary>
    Private Shared Function RulesTable() As DataTable
        Dim Rules As New DataTable("Rules")
        For Each Name As String In ("AllowMerge Column2 ConditionOperator FilterDateFrom FilterDateTo FilterNumeric FilterString FilterType " &
                "FormatStyle_Appearance FormatStyle_BackColor FormatStyle_BackColorGradient FormatStyle_BackgroundGradientMode FormatStyle_Blend " &
                "FormatStyle_BlendGradient FormatStyle_Font FormatStyle_FontBold FormatStyle_FontItalic FormatStyle_FontSize FormatStyle_FontStrikeout " &
                "FormatStyle_FontUnderline FormatStyle_ForeColor FormatStyle_Key Key TargetColumn Value1 Value2 isEnabled").Split(" "c)
            Rules.Columns.Add(Name)
        Next
        Return Rules
    End Function

    ''' <summary>The default contact rules: one for each field the database holds, none for a field it lacks.</summary>
    <Fact>
    Sub DefaultContactRulesFollowTheDatabaseFields()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Rules As DataTable = RulesTable()
        Gallanex.Common.Classes.ColorRules.AddDefaultRules.ContactTable(Rules, Framework)
        Assert.Equal({"City = New York", "Zip Code is Empty", "CA California Contacts"}, Rules.Rows.Cast(Of DataRow)().Select(Function(R) CStr(R("Key"))))

        Framework.Database.LockDatabase(Act.Framework.DatabaseLockReason.SchemaChange)
        Framework.Fields.Delete(New Act.Framework.Database.FieldDescriptor("BUSINESS_CITY", "City", Act.Framework.RecordType.Contact, Act.Framework.Database.FieldDataType.Character))
        Framework.Database.UnlockDatabase()
        Rules.Clear()
        Gallanex.Common.Classes.ColorRules.AddDefaultRules.ContactTable(Rules, Framework)
        Assert.Equal({"Zip Code is Empty", "CA California Contacts"}, Rules.Rows.Cast(Of DataRow)().Select(Function(R) CStr(R("Key"))))
    End Sub

End Class
