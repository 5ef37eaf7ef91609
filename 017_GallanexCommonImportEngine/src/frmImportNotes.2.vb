' Runs a form that maps columns of an Excel worksheet onto contact, company or group fields of the
' host application's framework. The constructor stores the host, and the Load handler then reads
' field descriptors through it. Load builds the three-column mapping grid and fills a drop-down
' cell template for each record type. Picking a workbook, changing the sheet or toggling the
' header checkbox rereads or revalidates the worksheet, and a saved XML map can replace the grid
' rows. Each handler catches its own errors, passes them to LogError, and writes a framed block to
' the import log only while the DisplayErrors.txt marker exists.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.IO


Imports Microsoft.Office.Interop.Excel

Imports Act.UI
Imports Act.Shared.Collections

Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Conversions
Imports Gallanex.Common.Utilities.IO
Imports Gallanex.Common.Utilities.StringFunctions

Partial Public Class frmImportNotes
    Inherits System.Windows.Forms.Form

#Region "Controls"

#End Region

#Region "Variable Declarations"

    ''' <summary>
    ''' Cell templates for the mapping grid. The text cell and the table and field combo cells
    ''' become column templates in Load, while the contact, company and group combo cells only
    ''' collect sorted field display names there.
    ''' </summary>
    Public gDgvCboExcel As New DataGridViewTextBoxCell
    Public gDgvCboTable As New DataGridViewComboBoxCell
    Public gDgvCboField As New DataGridViewComboBoxCell
    Public gDgvCboContacts As New DataGridViewComboBoxCell
    Public gDgvCboCompanys As New DataGridViewComboBoxCell
    Public gDgvCboGroups As New DataGridViewComboBoxCell

#End Region

#Region "Properties"


    ''' <summary>
    ''' This is True only while DisplayErrors.txt exists in the Gallanex Impact V5 folder under My
    ''' Documents. Every Catch block checks it before writing to ImportLog.txt, so creating or
    ''' deleting that file turns the detailed log on or off without a rebuild.
    ''' </summary>
    Private ReadOnly Property LogFile() As Boolean
        Get
            Dim logPath As String

            logPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\\DisplayErrors.txt"

            If File.Exists(logPath) Then
                Return True
            Else
                Return False
            End If

        End Get
    End Property

#End Region

#Region "Local Variables"

    Private CancelImport As Boolean = False

#End Region

    Public Sub New(ByVal HostApp As ActApplication)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Stored before Load runs, because Load reads the contact, company and group field
        ' descriptors through this host.
        gHostApplication = HostApp

        ' Wired by hand rather than with Handles, so the reload in chkHeader_CheckedChanged fires
        ' only from this point on, and any CheckedChanged raised inside InitializeComponent goes
        ' unhandled.
        AddHandler chkHeader.CheckedChanged, AddressOf chkHeader_CheckedChanged

    End Sub

    ''' <summary>
    ''' Appends one line to ImportLog.txt and closes the writer straight away, so each entry reaches
    ''' disk before the next and the file is not held open between calls; callers check LogFile
    ''' first.
    ''' </summary>
    Private Sub Log(ByVal strTxt As String)
        Dim pth As String

        pth = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\\ImportLog.txt"

        ' With append set to True, the writer creates ImportLog.txt if it is missing, but the
        ' Gallanex Impact V5 folder must already exist.
        Dim sw As New StreamWriter(pth, True)
        sw.WriteLine(strTxt)
        sw.Close()
    End Sub

    ''' <summary>
    ''' With OpenFile True, passes the log path to Process.Start so it opens in the program
    ''' associated with the file; otherwise it appends ErrorString as one line. Failures in either
    ''' branch are swallowed and logged only when the marker file exists.
    ''' </summary>
    Private Sub TrackError(ByVal ErrorString As String, ByVal OpenFile As Boolean)
        Dim FilePath As String
        Dim MyFileStream As FileStream
        Dim SWriter As StreamWriter

        Try

            FilePath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\\ImportLog.txt"

            If OpenFile = True Then
                System.Diagnostics.Process.Start(FilePath)
            Else
                MyFileStream = New FileStream(FilePath, FileMode.Append, FileAccess.Write)
                SWriter = New StreamWriter(MyFileStream)
                SWriter.BaseStream.Seek(0, SeekOrigin.End)
                SWriter.WriteLine(ErrorString)
                SWriter.Close()
            End If

        Catch ex As Exception
            ' Each of the four writes re-checks LogFile, which looks at the disk every time, so
            ' deleting the marker while a block is being written can cut the block short.
            If LogFile = True Then
                Log("--------------ERROR----------------------------------------------------")
            End If
            If LogFile = True Then
                Log(ex.Message)
            End If
            If LogFile = True Then
                Log(ex.StackTrace)
            End If
            If LogFile = True Then
                Log("-----------------------------------------------------------------------")
            End If
        End Try

    End Sub

    Private Sub frmSelectEvent_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try

            ' The drop-down lists open 300 pixels wide, wider than the 200-pixel columns created
            ' below.
            gDgvCboTable.FlatStyle = FlatStyle.Flat
            gDgvCboField.FlatStyle = FlatStyle.Flat
            gDgvCboContacts.FlatStyle = FlatStyle.Flat
            gDgvCboCompanys.FlatStyle = FlatStyle.Flat
            gDgvCboGroups.FlatStyle = FlatStyle.Flat

            gDgvCboTable.DropDownWidth = 300
            gDgvCboField.DropDownWidth = 300
            gDgvCboContacts.DropDownWidth = 300
            gDgvCboCompanys.DropDownWidth = 300
            gDgvCboGroups.DropDownWidth = 300

            ' The combo holds the enum values themselves, so each item shows as its ToString name
            ' and SelectedItem returns the enum value.
            cboACTTableName.Items.Add(GallanexEnumorators.ParentEntity.Contact)
            cboACTTableName.Items.Add(GallanexEnumorators.ParentEntity.Company)
            cboACTTableName.Items.Add(GallanexEnumorators.ParentEntity.Group)

            ' Columns are added in the order Excel Fields, Table Name, Table Fields, so indexes 0,
            ' 1 and 2 match them; the grid builds each new row's cells from copies of these
            ' templates.
            Dim col As New DataGridViewColumn
            col.CellTemplate = gDgvCboExcel
            col.Name = "Excel Fields"
            col.Width = 200
            DataGridView1.Columns.Add(col)
            col = New DataGridViewColumn
            col.CellTemplate = gDgvCboTable
            col.Name = "Table Name"
            col.Width = 200
            DataGridView1.Columns.Add(col)
            col = New DataGridViewColumn
            col.CellTemplate = gDgvCboField
            col.Name = "Table Fields"
            col.Width = 200
            DataGridView1.Columns.Add(col)

            ' for the contacts

            Dim fdC As Act.Framework.Contacts.ContactFieldDescriptor
            ' The list offers display names, not internal field names, and setting Sorted to True
            ' afterwards orders them alphabetically once all are added; the company and group
            ' loops below follow the same pattern.
            For Each fdC In gHostApplication.ActFramework.Contacts.GetContactFieldDescriptors()
                gDgvCboContacts.Items.Add(fdC.DisplayName.ToString)
            Next
            gDgvCboContacts.Sorted = True

            ' for the companys

            Dim fdCo As Act.Framework.Companies.CompanyFieldDescriptor
            For Each fdCo In gHostApplication.ActFramework.Companies.GetCompanyFieldDescriptors()
                gDgvCboCompanys.Items.Add(fdCo.DisplayName.ToString)
            Next
            gDgvCboCompanys.Sorted = True

            ' for the groups

            Dim fdG As Act.Framework.Groups.GroupFieldDescriptor
            For Each fdG In gHostApplication.ActFramework.Groups.GetGroupFieldDescriptors()
                gDgvCboGroups.Items.Add(fdG.DisplayName.ToString)
            Next
            gDgvCboGroups.Sorted = True
        Catch ex As Exception
            If LogFile = True Then
                Log("--------------ERROR----------------------------------------------------")
            End If
            If LogFile = True Then
                Log(ex.Message)
            End If
            If LogFile = True Then
                Log(ex.StackTrace)
            End If
            If LogFile = True Then
                Log("-----------------------------------------------------------------------")
            End If
            ' Besides the optional local log, every failure also goes to LogError, tagged with a
            ' name that tells the handlers apart.
            LogError.Write(ex, "frmSelectEvent_Load")

        End Try
    End Sub

    Private Sub btnExcelPicker_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExcelPicker.Click
        Try
            Dim myDocuments As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)

            Dim dialog As New OpenFileDialog
            dialog.Filter = "Excel (*.xls)|*.xls"
            dialog.InitialDirectory = myDocuments

            ' Nothing is loaded when the dialog is cancelled.
            If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                LoadExcelFile(dialog.FileName)
            End If

            ' Validation runs whether or not a file was chosen.
            WizExcel_validate(True)
        Catch ex As Exception
            If LogFile = True Then
                Log("--------------ERROR----------------------------------------------------")
            End If
            If LogFile = True Then
                Log(ex.Message)
            End If
            If LogFile = True Then
                Log(ex.StackTrace)
            End If
            If LogFile = True Then
                Log("-----------------------------------------------------------------------")
            End If
            LogError.Write(ex, "ImportExcelFile")
        End Try
    End Sub

    Private Sub cboSheetNames_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSheetNames.SelectedIndexChanged
        ' Choosing another sheet only reruns validation here; this handler does not reread the
        ' sheet data itself.
        WizExcel_validate(True)
    End Sub

    Private Sub OpenAbout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
    End Sub

    Private Sub chkHeader_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Rereads the sheet named in cboSheetNames from the workbook path held in
            ' gStrExcelName into gDs, then rebuilds the mapping rows from that fresh data.
            gDs = getDataFromXLS(gStrExcelName, cboSheetNames.Text.ToString())
            FillDataGridView()
        Catch ex As Exception
            If LogFile = True Then
                Log("--------------ERROR----------------------------------------------------")
            End If
            If LogFile = True Then
                Log(ex.Message)
            End If
            If LogFile = True Then
                Log(ex.StackTrace)
            End If
            If LogFile = True Then
                Log("-----------------------------------------------------------------------")
            End If
            LogError.Write(ex, "chkHeader_CheckedChanged")
        End Try
    End Sub

    Private Sub btnResetMapping_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnResetMapping.Click
        ' Rebuilds the grid without rereading the workbook here, so it works from whatever data
        ' was last loaded into the form.
        FillDataGridView()
    End Sub

    Private Sub btnImportMapping_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImportMapping.Click
        Try
            Dim dialog As New OpenFileDialog
            dialog.Filter = "XML Files (*.xml)|*.xml|All Files (*.*)|*.*"
            dialog.FilterIndex = 0
            dialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

            If dialog.ShowDialog() = DialogResult.OK Then
                ''put the loadmap function in a try as we were geting to low level erros that were only stored on thy machines
                Try

                    ' Rows are cleared before the map is read, so a map that fails partway leaves
                    ' only the rows loadMap added before the failure.
                    DataGridView1.Rows.Clear()
                    ' The inner Catch stops a bad map file from reaching the outer handler and
                    ' tags it btnImportMapping_ClickInner, so map errors and dialog errors can be
                    ' told apart in LogError.
                    loadMap(dialog.FileName)
                Catch excpT As Exception
                    If LogFile = True Then
                        Log("--------------ERROR----------------------------------------------------")
                    End If
                    If LogFile = True Then
                        Log(excpT.Message)
                    End If
                    If LogFile = True Then
                        Log(excpT.StackTrace)
                    End If
                    If LogFile = True Then
                        Log("-----------------------------------------------------------------------")
                    End If
                    Dim ErrorMessage As String = excpT.ToString
                    LogError.Write(excpT, "btnImportMapping_ClickInner")
                End Try

            End If

        Catch ex As Exception
            If LogFile = True Then
                Log("--------------ERROR----------------------------------------------------")
            End If
            If LogFile = True Then
                Log(ex.Message)
            End If
            If LogFile = True Then
                Log(ex.StackTrace)
            End If
            If LogFile = True Then
                Log("-----------------------------------------------------------------------")
            End If
            LogError.Write(ex, "btnImportMapping_Click")
        End Try
    End Sub

    Private Sub btnLoadMapNoExcel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLoadMapNoExcel.Click
    End Sub

End Class
