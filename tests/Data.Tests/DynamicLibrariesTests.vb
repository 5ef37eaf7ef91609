Imports System.IO
Imports System.Text.RegularExpressions
Imports Gallanex.Common.Data
Imports Xunit

' The script engine's wrapper classes (DynamicLibraries).
Public Class DynamicLibrariesTests

    ' The Contact class, on a database with a second contact field "Phone #" beside "Phone": both display names
    ' strip to Phone, and each field gets a property of its own (both were named Phone, so the class, and with it
    ' every script, failed to compile).
    <Fact>
    Public Sub Contact_class_gives_two_fields_of_one_stripped_name_two_properties()
        Dim file As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N"), "sample.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Dim sample As String = IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"))
        Dim phone As String = "<Field><ID>00000000-0000-0000-0007-000000000002</ID>"
        Assert.Contains(phone, sample)
        sample = sample.Replace(phone, "<Field><ID>00000000-0000-0000-0007-0000000000f2</ID><Table>Contact</Table><Column>MOBILE_PHONE</Column><DisplayName>Phone #</DisplayName><DataType>Phone</DataType></Field>" & vbNewLine & "  " & phone)
        IO.File.WriteAllText(file, sample)
        Dim fw As New Act.Framework.ActFramework()
        fw.LogOn(file, "Alex Reed", "")

        Dim code = DynamicLibraries.ContactClassCode(fw)
        Assert.Contains("Return GetValue(""MOBILE_PHONE"")", code)
        Assert.Contains("Return GetValue(""BUSINESS_PHONE"")", code)
        Dim names = Regex.Matches(code, "Property (\w+)\(\)").Cast(Of Match)().Select(Function(m) m.Groups(1).Value.ToUpper()).ToList()
        Assert.Contains("PHONE", names)
        Assert.Equal(names.Count, names.Distinct().Count())
    End Sub

End Class
