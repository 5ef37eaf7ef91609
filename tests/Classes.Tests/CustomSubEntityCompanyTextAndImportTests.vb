Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' CustomSubEntity (the built 006 copy), with the host logged on to the sample
''' database where a table is needed.
''' </summary>
Public Class CustomSubEntityCompanyTextAndImportTests

    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    ''' <summary>
    ''' The company list text asked for one name per line, with the display field given, puts each
    ''' company on its own line.
    ''' </summary>
    <Fact>
    Public Sub MultiLineCompanyTextPutsEachCompanyOnItsOwnLine()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim List As Act.Framework.Companies.CompanyList = Framework.Companies.GetCompanies(Nothing)
        Dim Names As New List(Of String)
        For Each c As Act.Framework.Companies.Company In List
            Names.Add(c.Name)
        Next
        Assert.Equal(2, Names.Count)

        Assert.Equal(String.Join(vbCr, Names), CustomSubEntity.GetCompanyListText(Framework, List, True, "", "Company"))
    End Sub

    ''' <summary>
    ''' Importing a table from a zip that holds its settings as flat files, icon included, gives the
    ''' new table its icon and leaves another table's icon in the shared folder as it was.
    ''' </summary>
    <Fact>
    Public Sub ImportingAFlatZipLeavesOtherTablesIconAlone()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Root As String = Path.Combine(Path.GetTempPath(), "cse89_" & Guid.NewGuid().ToString("N"))
        Dim Src As String = Path.Combine(Root, "src")
        Dim SharedFolder As String = Path.Combine(Root, "shared") & Path.DirectorySeparatorChar
        Directory.CreateDirectory(Src)
        Directory.CreateDirectory(SharedFolder)
        Dim Template As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "bin", "Plugins", "Gallanex Computing", "CustomViewTemplates", "Views", "Stickies.zip"))
        Dim ZipUtil As Type = Reflection.Assembly.Load("Gallanex.Common.Utilities").GetType("Gallanex.Common.Utilities.Zip.ZipUtil")
        Assert.True(CBool(ZipUtil.GetMethod("UnZipFiles", {GetType(String), GetType(String), GetType(String), GetType(Boolean)}).Invoke(Nothing, {Template, Src & Path.DirectorySeparatorChar, "", False})))
        File.WriteAllText(Path.Combine(Src, "STICKIES.JPG"), "stickies icon")
        Dim Zip As String = Path.Combine(Root, "stickies.zip")
        Assert.True(CBool(ZipUtil.GetMethod("ZipFiles", {GetType(String), GetType(String), GetType(String)}).Invoke(Nothing, {Src & Path.DirectorySeparatorChar, Zip, ""})))
        File.WriteAllText(SharedFolder & "projects.JPG", "projects icon")

        Dim Parents As Act.Framework.CustomEntities.ParentEntity = Act.Framework.CustomEntities.ParentEntity.Contact
        Assert.True(CustomSubEntity.ImportCustomTableSettings(Framework, "Stickies", "Stickies", "Notes", Parents, True, SharedFolder, Zip, String.Empty,
                                                              True, True, True, True, True, True, True, True, True, True, True))

        Assert.Equal("projects icon", File.ReadAllText(SharedFolder & "projects.JPG"))
        Assert.Equal("stickies icon", File.ReadAllText(SharedFolder & "Stickies.JPG"))
    End Sub

End Class
