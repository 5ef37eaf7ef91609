Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The date range control (usrDateTimeRange) and the value picker (frmSelectValue), with the
''' host logged on to a working copy of the sample data.
''' </summary>
Public Class DateRangeAndStagePickerTests

    Private Shared Function LogOn() As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    ''' <summary>
    ''' A project running 2026-03-04 09:00 to 2026-03-05 10:00, shown in the date range control on its form: when the
    ''' control writes the start and the end back to the record, both keep the values it loaded (before, the end was
    ''' cleared and the start moved to the current time).
    ''' </summary>
    <Fact>
    Public Sub DateRangeWritesBackTheStartAndEndItLoaded()
        Using App As Act.UI.ActApplication = LogOn()
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Assert.NotNull(CustomSubEntity.NewSubEntity(Framework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
            Dim Table As Act.Framework.CustomEntities.CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Framework, "PROJECTS")
            Framework.Database.LockDatabase(Act.Framework.DatabaseLockReason.SchemaChange)
            Framework.Fields.Save(New Act.Framework.Database.FieldDescriptor("Start", "Start", Table, Act.Framework.Database.FieldDataType.DateTime))
            Framework.Fields.Save(New Act.Framework.Database.FieldDescriptor("End", "End", Table, Act.Framework.Database.FieldDataType.DateTime))
            Framework.Fields.Save(New Act.Framework.Database.FieldDescriptor("Minutes", "Minutes", Table, Act.Framework.Database.FieldDataType.Number))
            Framework.Database.UnlockDatabase()
            Dim Manager = CustomSubEntity.GetEntityManager(Framework, "PROJECTS")
            Dim StartField = CustomSubEntity.GetFieldDescriptorByAlias("Start", Manager)
            Dim EndField = CustomSubEntity.GetFieldDescriptorByAlias("End", Manager)
            Dim Item As CustomSubEntityGallanex = Manager.CreateCustomEntity()
            StartField.SetValue(Item, New Date(2026, 3, 4, 9, 0, 0))
            EndField.SetValue(Item, New Date(2026, 3, 5, 10, 0, 0))
            Item.Update()

            Using Host As New Form
                Dim Range As New usrDateTimeRange With {.EntityName = "PROJECTS", .ColumnNameStart = "Start", .ColumnNameEnd = "End", .ColumnNameDuration = "Minutes"}
                Host.Controls.Add(Range)
                Host.Show()
                Application.DoEvents()
                Dim Source As New BindingSource With {.DataSource = CustomSubEntity.GetCustomSubEntityAsCustomEntityList(Item, Manager)}
                Range.EntityBindingSource = Source
                Range.EntityManager = Manager

                Range.StartTimeChanged(Nothing, EventArgs.Empty)
                Range.EndTimeChanged(Nothing, EventArgs.Empty)

                Assert.Equal(CObj(New Date(2026, 3, 4, 9, 0, 0)), StartField.GetValue(Source.Current))
                Assert.Equal(CObj(New Date(2026, 3, 5, 10, 0, 0)), EndField.GetValue(Source.Current))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The picker of an opportunity stage (a math field's [Opportunity Stage]) over a sales process that has no stages
    ''' yet: it opens, with the process chosen and no stage, instead of throwing.
    ''' </summary>
    <Fact>
    Public Sub StagePickerOpensOverAProcessWithNoStages()
        Using App As Act.UI.ActApplication = LogOn()
            For Each o As Act.Framework.Opportunities.Opportunity In App.ActFramework.Opportunities.GetOpportunities(Nothing)
                o.Stage = Nothing
                o.Update()
            Next

            Using Picker As New frmSelectValue(App.ActFramework, "Opportunity Stage")
                Assert.Equal(0, CType(Picker.Controls.Find("cboProcess", True)(0), ComboBox).SelectedIndex)
                Assert.Empty(CType(Picker.Controls.Find("cboStage", True)(0), ComboBox).Items)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The date range wizard opened for a custom table as the parent (TBL_CUSTOMPARENT) offers that table's date fields.
    ''' </summary>
    <Fact>
    Public Sub DateRangeWizardOffersTheDateFieldsOfACustomParentTable()
        Using App As Act.UI.ActApplication = LogOn()
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Assert.NotNull(CustomSubEntity.NewSubEntity(Framework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
            Framework.Database.LockDatabase(Act.Framework.DatabaseLockReason.SchemaChange)
            For Each Name As String In {"Due", "Done"}
                Framework.Fields.Save(New Act.Framework.Database.FieldDescriptor(Name, Name, CustomSubEntity.GetCustomEntityDescriptor(Framework, "PROJECTS"), Act.Framework.Database.FieldDataType.Date))
            Next
            Framework.Database.UnlockDatabase()

            Using Wizard As New wzdSelectDateRange(Framework, Nothing, ACTData.ACTTableName.TBL_CUSTOMPARENT, "PROJECTS", "Due", "Done", "")
                Assert.Equal(2, CObj(Wizard.Controls.Find("cboStart", True)(0)).Items.Count)
                Assert.Equal("Done", Wizard.GetFieldEnd)
            End Using
        End Using
    End Sub

End Class
