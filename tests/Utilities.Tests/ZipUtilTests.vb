Imports System.IO
Imports Gallanex.Common.Utilities
Imports Xunit

Public Class ZipUtilTests

    ''' <summary>
    ''' Unzipping with Rename into a folder not named Gallanex, a LastWrite sibling left by an
    ''' earlier run: the current folder's files are kept as the new LastWrite, and the zip's files
    ''' fill the folder.
    ''' </summary>
    <Fact>
    Public Sub Rename_keeps_the_current_folder_as_its_LastWrite_sibling()
        Dim root = Path.Combine(Path.GetTempPath(), "zip83_" & Guid.NewGuid().ToString("N"))
        Dim src = Path.Combine(root, "src", "Layouts")
        Directory.CreateDirectory(src)
        File.WriteAllText(Path.Combine(src, "new.txt"), "from the zip")
        Dim zipFile = Path.Combine(root, "in.zip")
        Assert.True(Zip.ZipUtil.ZipFiles(src, zipFile, ""))

        Dim output = Path.Combine(root, "Templates")
        Directory.CreateDirectory(output)
        File.WriteAllText(Path.Combine(output, "current.txt"), "kept")
        Directory.CreateDirectory(Path.Combine(root, "LastWrite"))
        File.WriteAllText(Path.Combine(root, "LastWrite", "older.txt"), "earlier run")

        Assert.True(Zip.ZipUtil.UnZipFiles(zipFile, output, "", False, True, True))

        Assert.Equal("kept", File.ReadAllText(Path.Combine(root, "LastWrite", "current.txt")))
        Assert.False(File.Exists(Path.Combine(root, "LastWrite", "older.txt")))
        Assert.Equal("from the zip", File.ReadAllText(Path.Combine(output, "Layouts", "new.txt")))
        Assert.False(File.Exists(Path.Combine(output, "current.txt")))
    End Sub
End Class
