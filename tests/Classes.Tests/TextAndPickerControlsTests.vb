Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>The built text and picker field controls.</summary>
Public Class TextAndPickerControlsTests

    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    ''' <summary>A number box on a text field whose stored numbers reach 10 gives the next one, not the next after "9" again.</summary>
    <Fact>
    Sub TheIncrementalBoxNumbersATextFieldPastTen()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Assert.NotNull(CustomSubEntity.NewSubEntity(Framework, "INVOICES", "Invoices", Nothing, True, "Invoices", Nothing))
        Dim Manager = CustomSubEntity.GetEntityManager(Framework, "INVOICES")
        Dim Field As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Manager)
        For Each Number As String In {"9", "10"}
            Dim Stored As CustomSubEntityGallanex = Manager.CreateCustomEntity()
            Field.SetValue(Stored, Number)
            Stored.Update()
        Next
        Dim Item As CustomSubEntityGallanex = Manager.CreateCustomEntity()

        Using Box As New CustomControls.TextBoxIncrementalGallanex
            Box.HostFramework = Framework
            Box.ACTField = "ParentEntityName"
            Box.ACTFieldDescriptor = Field
            Box.EntityManager = Manager
            Box.EntityBindingSource = New BindingSource With {.DataSource = New List(Of CustomSubEntityGallanex) From {Item}}
            Box.GenerateIncrementalText()
        End Using

        Assert.Equal("11", CStr(Field.GetValue(Item)))
    End Sub

    ''' <summary>The e-mail link box gives the address it holds as its Value.</summary>
    <Fact>
    Sub TheEmailLinkBoxGivesItsAddressAsValue()
        Using Box As New CustomControls.TextBoxLinkedGallanex
            Box.Text = "lee@example.org"
            Assert.Equal("lee@example.org", CStr(Box.Value))
        End Using
    End Sub

End Class
