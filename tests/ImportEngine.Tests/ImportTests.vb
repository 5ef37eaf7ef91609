Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports DevComponents.DotNetBar
Imports Gallanex.Common.Classes
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.Utilities

Public Class ImportTests

    ''' <summary>
    ''' A CSV file through a custom table's import (frmImportFromEntity) with the table's ID column as the key and
    ''' "Replace with Source": the record the ID names is updated, not imported again as a new record.
    ''' </summary>
    <Fact>
    Public Sub ImportFromEntityUpdatesTheRecordItsIDNames()
        Dim Data As String = Host.SampleCopy()
        Dim Folder As String = Path.GetDirectoryName(Data) & "\"
        Using App As New Act.UI.ActApplication
            App.Logon(Data, "Alex Reed", "")
            Assert.NotNull(CustomSubEntity.NewSubEntity(App.ActFramework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
            Dim Manager = CustomSubEntity.GetEntityManager(App.ActFramework, "PROJECTS")
            Dim Code = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Manager)
            Dim Items(1) As CustomSubEntityGallanex
            For I As Integer = 0 To 1
                Items(I) = Manager.CreateCustomEntity()
                Code.SetValue(Items(I), "P-10" & I)
                Items(I).Update()
            Next
            Dim Csv As String = Path.Combine(Folder, "projects.csv")
            File.WriteAllText(Csv, "PROJECTSID,ParentEntityName" & vbCrLf & Items(1).ID.ToString() & ",P-200" & vbCrLf)

            Using Wizard As New frmImportFromEntity(App, App.ActFramework, Manager, GallanexEnumorators.EntityTabMode.Contacts, Csv,
                                                    New Preferences_Impact(Folder, "", "Sample"), New Preferences_View(Folder, "", "Sample", "CONTACT", False, ""))
                Wizard.Show()
                Dim Grid As DataGridView = CType(Host.Find(Wizard, "DataGridView1"), DataGridView)
                Grid.Rows(0).Cells("Sub Entity Key").Value = True
                CType(Host.Find(Wizard, "cboChildRecordMerge"), ComboBox).SelectedIndex = 1
                Host.OnWindows("MessageBox", DialogResult.OK)
                CType(Host.Find(Wizard, "btnImport"), Button).PerformClick()
                Dim Until As Date = Now.AddSeconds(20)
                While Wizard.Visible AndAlso Now < Until
                    Host.Pump(100)
                End While
            End Using

            Dim Saved = CustomSubEntity.GetEntityList(Manager, Nothing, Nothing)
            Assert.Equal(2, Saved.Count)
            Assert.Equal("P-100", CStr(Code.GetValue(Saved.Single(Function(S) S.ID = Items(0).ID))))
            Assert.Equal("P-200", CStr(Code.GetValue(Saved.Single(Function(S) S.ID = Items(1).ID))))
        End Using
    End Sub

    ''' <summary>
    ''' A workbook (data/notes-blank.xls: notes.xls with the second row's Contact cell empty) through the notes import
    ''' wizard: that row's note goes to the "Gallanex Import Blanks" contact and the other rows are imported as well.
    ''' </summary>
    <Fact>
    Public Sub NoteOfARowWithoutContactGoesToTheBlanksContact()
        Dim Data As String = Host.SampleCopy()
        Using App As New Act.UI.ActApplication
            App.Logon(Data, "Alex Reed", "")
            Dim Wizard As New frmImportNotes(App)
            Wizard.Show()
            Wizard.LoadExcelFile(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "notes-blank.xls"))
            Dim Tables As ComboBox = CType(Host.Find(Wizard, "cboACTTableName"), ComboBox)
            Tables.SelectedIndex = Tables.FindStringExact("Contact")
            Dim Steps As Wizard = CType(Host.Find(Wizard, "ImportWizard"), Wizard)
            Steps.SelectedPage = CType(Host.Find(Wizard, "wizTables"), WizardPage)
            Steps.NavigateNext()
            Host.OnWindows("MessageBox", DialogResult.OK)
            Steps.ClickFinish()
        End Using

        Dim Saved As New DataSet
        Saved.ReadXml(Data)
        Dim Blanks As String = CStr(Saved.Tables("Contact").Select("FullName = 'Gallanex Import Blanks'").Single()("ID"))
        Assert.Equal("Sent samples", Saved.Tables("Note").Select("ContactIDs = '" & Blanks & "'").Single()("Text"))
        Dim Lee As String = CStr(Saved.Tables("Contact").Select("FullName = 'Lee Carter'").Single()("ID"))
        Assert.Equal("Asked for a quote", Saved.Tables("Note").Select("ContactIDs = '" & Lee & "'").Single()("Text"))
    End Sub

End Class
