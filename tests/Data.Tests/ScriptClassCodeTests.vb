Imports System.IO
Imports Gallanex.Common.Data
Imports Xunit

' The script engine's wrapper classes: the code written for the Contact class gives each field of the
' database a property, named after its display name, that reads and writes the field's column.
Public Class ScriptClassCodeTests

    Private Shared Function LoggedOn() As Act.Framework.ActFramework
        Dim file As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N"), "sample.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), file)
        Dim fw As New Act.Framework.ActFramework()
        fw.LogOn(file, "Alex Reed", "")
        Return fw
    End Function

    <Fact>
    Public Sub Contact_class_has_a_property_per_field()
        Dim fw = LoggedOn()
        Dim code = DynamicLibraries.ContactClassCode(fw)
        Dim fields = fw.Contacts.GetContactFieldDescriptors()
        Assert.NotEmpty(fields)
        Assert.StartsWith("Public Class Contact", code)
        Assert.EndsWith("End Class" & vbNewLine, code)
        For Each f In fields
            Dim name = DynamicLibraries.StripInvalidCharacters(f.DisplayName, "")
            If name.ToUpper = "CONTACT" Then Continue For
            Assert.Contains("Property " & name & "() ", code)
            Assert.Contains("Return GetValue(""" & f.ColumnName & """)", code)
        Next
    End Sub

End Class
