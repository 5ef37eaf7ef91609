Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' Groups (the built 007 copy), with the host logged on to the sample
''' database, and the recurring activity edit form (the built 006 copy).
''' </summary>
Public Class GroupsNotesAndFormsTests

    ''' <summary>Logs on to a working copy of the sample data, each given text (old, new, ...) replaced first.</summary>
    Private Shared Function LogOn(ByVal ParamArray Replacements() As String) As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        Dim Text As String = IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"))
        For I As Integer = 0 To Replacements.Length - 2 Step 2
            Text = Text.Replace(Replacements(I), Replacements(I + 1))
        Next
        IO.File.WriteAllText(File, Text)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    ''' <summary>A group's decimal field is shown with its decimal places (it was rounded to 13).</summary>
    <Fact>
    Public Sub DecimalFieldOfAGroupKeepsItsDecimalPlaces()
        Dim Framework As Act.Framework.ActFramework = LogOn(
            "<Created>2024-03-11T09:00:00</Created></Group>", "<Created>2024-03-11T09:00:00</Created><Rating>12.75</Rating></Group>",
            "<Column>Created</Column><DisplayName>Create Date</DisplayName><Alias>CREATE_DATE</Alias></Field>" & vbLf & "  <Field><ID>00000000-0000-0000-0007-000000000024</ID>",
            "<Column>Created</Column><DisplayName>Create Date</DisplayName><Alias>CREATE_DATE</Alias></Field>" & vbLf &
            "  <Field><ID>00000000-0000-0000-0007-000000000097</ID><Table>Group</Table><Column>Rating</Column><DisplayName>Rating</DisplayName><DataType>Decimal</DataType></Field>" & vbLf &
            "  <Field><ID>00000000-0000-0000-0007-000000000024</ID>")
        Dim Customers As Act.Framework.Groups.Group = Framework.Groups.GetGroupsByID(Nothing, {New Guid("00000000-0000-0000-0004-000000000001")})(0)
        Dim Rating As Act.Framework.Groups.GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByColumnName(Framework, "Rating")

        Assert.Equal(12.75D.ToString(), Groups.GetTableValue(Framework, Rating.Name, Customers, String.Empty))
    End Sub

    ''' <summary>
    ''' A caller that asks for the whole series sees that option chosen on the form (the form kept
    ''' showing "Edit this occurrence" while it reported the whole series).
    ''' </summary>
    <Fact>
    Public Sub ApplyToAllShowsTheWholeSeriesOption()
        Using Form As New frmRecurringActivityEdit
            Form.isApplyToAll = True

            Assert.True(CType(Form.Controls.Find("rdbAll", True).Single(), RadioButton).Checked)
            Assert.False(CType(Form.Controls.Find("rdbOccurrence", True).Single(), RadioButton).Checked)
            Assert.True(Form.isApplyToAll)
        End Using
    End Sub

End Class
