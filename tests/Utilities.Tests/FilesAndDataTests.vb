Imports System.IO
Imports Gallanex.Common.Utilities
Imports Xunit

' WinForms under Mono is not safe across threads: the test classes run one after another.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

Public Class FilesAndDataTests

    Private Shared Function NewTempFolder() As String
        Dim p = Path.Combine(Path.GetTempPath(), "utiltest_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(p)
        Return p
    End Function

    <Fact>
    Public Sub Zip_and_unzip_with_a_password_round_trip()
        Dim src = NewTempFolder()
        File.WriteAllText(Path.Combine(src, "a.txt"), "hello zip")
        Dim zipFile = Path.Combine(NewTempFolder(), "out.zip")
        Assert.True(Zip.ZipUtil.ZipFiles(src, zipFile, "secret"))
        Dim dest = NewTempFolder()
        Assert.True(Zip.ZipUtil.UnZipFiles(zipFile, dest, "secret", False))
        Assert.Equal("hello zip", File.ReadAllText(Path.Combine(dest, Path.GetFileName(src), "a.txt")))
    End Sub

    <Fact>
    Public Sub Unzip_with_the_wrong_password_fails()
        Dim src = NewTempFolder()
        File.WriteAllText(Path.Combine(src, "a.txt"), "hello zip")
        Dim zipFile = Path.Combine(NewTempFolder(), "out.zip")
        Zip.ZipUtil.ZipFiles(src, zipFile, "secret")
        Dim dest = NewTempFolder()
        Assert.Throws(Of ICSharpCode.SharpZipLib.Zip.ZipException)(Function() Zip.ZipUtil.UnZipFiles(zipFile, dest, "wrong", False))
    End Sub

    <Fact>
    Public Sub SelectDistinct_drops_repeats_and_blanks()
        Dim t As New DataTable("People")
        t.Columns.Add("City", GetType(String))
        For Each c In {"Paris", "Rome", "Paris", "", "Rome", "Oslo"}
            t.Rows.Add(c)
        Next
        Dim d = New DataSetHelper().SelectDistinct("Cities", t, "City")
        Assert.Equal({"Oslo", "Paris", "Rome"}, d.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
    End Sub

    <Fact>
    Public Sub Computer_path_helpers_split_a_path()
        Assert.Equal("report", Computer.JustFileNameNoExt("C:\docs\report.pdf"))
        Assert.Equal("report.pdf", Computer.JustFileName("C:\docs\report.pdf"))
    End Sub

    <Fact>
    Public Sub Security_encrypt_decrypt_round_trip()
        Dim cipher = Security.Encrypt("Grace 12/31/2030")
        Assert.NotEqual("Grace 12/31/2030", cipher)
        Assert.Equal("Grace 12/31/2030", Security.Decrypt(cipher))
        Dim salted = Security.Encrypt("ACME Ltd", "salt-key")
        Assert.Equal("ACME Ltd", Security.Decrypt(salted, "salt-key"))
        Assert.NotEqual(cipher, Security.Encrypt("Grace 12/31/2030", "salt-key"))
    End Sub

    <Fact>
    Public Sub Security_empty_text_stays_empty_and_long_text_survives()
        Assert.Equal("", Security.Encrypt(""))
        Assert.Equal("", Security.Decrypt(""))
        Dim longText = New String("x"c, 5000) & "é"
        Assert.Equal(longText, Security.Decrypt(Security.Encrypt(longText)))
    End Sub

    <Fact>
    Public Sub Security_decrypt_with_another_pass_phrase_does_not_give_the_text()
        Dim cipher = Security.Encrypt("secret value", "one")
        Dim result As String = Nothing
        Try
            result = Security.Decrypt(cipher, "two")
        Catch ex As System.Security.Cryptography.CryptographicException
        End Try
        Assert.NotEqual("secret value", result)
    End Sub

    <Fact>
    Public Sub SortObjectCol_orders_objects_by_a_property()
        Dim list As New ArrayList From {New Objects.ObjectNamed(1, "c"), New Objects.ObjectNamed(2, "a"), New Objects.ObjectNamed(3, "d"), New Objects.ObjectNamed(4, "b")}
        Arrays.SortObjectCol(list, 0, list.Count - 1, "Text")
        Assert.Equal({"a", "b", "c", "d"}, list.Cast(Of Objects.ObjectNamed).Select(Function(o) o.Text).ToArray())
    End Sub
End Class
