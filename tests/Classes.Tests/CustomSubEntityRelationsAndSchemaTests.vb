Imports System.Data
Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' CustomSubEntity (the built 006 copy), with the host logged on to the
''' sample database where a table is needed.
''' </summary>
Public Class CustomSubEntityRelationsAndSchemaTests

    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    ''' <summary>
    ''' A settings zip whose table file is named as the export writes it, "Stickies.DTB", imports
    ''' the Stickies table (it was reported as not found in the zip).
    ''' </summary>
    <Fact>
    Public Sub ImportFindsTheTableFileInMixedCase()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Root As String = Path.Combine(Path.GetTempPath(), "cse97_" & Guid.NewGuid().ToString("N"))
        Dim Src As String = Path.Combine(Root, "src")
        Dim SharedFolder As String = Path.Combine(Root, "shared") & Path.DirectorySeparatorChar
        Directory.CreateDirectory(Src)
        Directory.CreateDirectory(SharedFolder)
        Dim Template As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "bin", "Plugins", "Gallanex Computing", "CustomViewTemplates", "Views", "Stickies.zip"))
        Dim ZipUtil As Type = Reflection.Assembly.Load("Gallanex.Common.Utilities").GetType("Gallanex.Common.Utilities.Zip.ZipUtil")
        Assert.True(CBool(ZipUtil.GetMethod("UnZipFiles", {GetType(String), GetType(String), GetType(String), GetType(Boolean)}).Invoke(Nothing, {Template, Src & Path.DirectorySeparatorChar, "", False})))
        File.Move(Path.Combine(Src, "STICKIES.DTB"), Path.Combine(Src, "Stickies.DTB"))
        Dim Zip As String = Path.Combine(Root, "stickies.zip")
        Assert.True(CBool(ZipUtil.GetMethod("ZipFiles", {GetType(String), GetType(String), GetType(String)}).Invoke(Nothing, {Src & Path.DirectorySeparatorChar, Zip, ""})))

        Dim Parents As Act.Framework.CustomEntities.ParentEntity = Act.Framework.CustomEntities.ParentEntity.Contact
        Assert.True(CustomSubEntity.ImportCustomTableSettings(Framework, "Stickies", "Stickies", "Notes", Parents, True, SharedFolder, Zip, String.Empty,
                                                              True, True, True, True, True, True, True, True, True, True, True))
        Assert.NotNull(CustomSubEntity.GetEntityManager(Framework, "Stickies"))
    End Sub

    ''' <summary>
    ''' Filling a row from a record whose rich-text field has no column in the table still writes
    ''' the record's later fields (the missing column stopped them all).
    ''' </summary>
    <Fact>
    Public Sub RowGetsTheFieldsAfterARichTextFieldWithNoColumn()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Entity As Act.Framework.CustomEntities.CustomEntityDescriptor = Framework.CustomEntities.CreateCustomSubEntity("ORDERS", "Orders", Act.Framework.CustomEntities.ParentEntity.Contact, False, "Customer orders")
        Framework.Database.LockDatabase(Act.Framework.DatabaseLockReason.User)
        CustomSubEntity.SubEntityFieldCreate(Framework, Entity, "Details", "Details", Act.Framework.Database.FieldDataType.RichText, 0, 0, 0, True, False, "", Nothing, Nothing)
        CustomSubEntity.SubEntityFieldCreate(Framework, Entity, "Topic", "Topic", Act.Framework.Database.FieldDataType.Character, 50, 0, 0, True, False, "", Nothing, Nothing)
        Framework.Database.UnlockDatabase()
        Dim Manager = CustomSubEntity.GetEntityManager(Framework, "ORDERS")
        Dim Item As CustomSubEntityGallanex = Manager.CreateEntity()
        CustomSubEntity.GetFieldDescriptorByAlias("Details", Manager).SetValue(Item, "Ship by Friday")
        CustomSubEntity.GetFieldDescriptorByAlias("Topic", Manager).SetValue(Item, "Delivery")
        Dim Table As New DataTable("Orders")
        Table.Columns.Add("ORDERSTopic", GetType(String))
        Dim Row As DataRow = Table.NewRow()

        Using Box As New Windows.Forms.RichTextBox
            CustomSubEntity.PopulateCustomSubEntityDataRow(Framework, Item, Row, "ORDERS", Box)
        End Using

        Assert.Equal("Delivery", Row("ORDERSTopic").ToString())
    End Sub

End Class
