' Sets up a form that imports rows from an Excel, CSV or XML file into a custom entity's records
' under the current contact, company, group or opportunity. The constructor stores the host
' objects and the current parent record, decides whether diagnostic logging is on, resolves the
' map file path and fills the shared field combo cell with writable field aliases. The Load
' handler then reads the sheet names, builds the grid columns, loads the file into gDs by its
' extension, and fills the grid either from a saved map or straight from the data. Cancel asks the
' background worker for the chosen parent entity to stop. Log and TrackError both append to the
' same ImportLog.txt in the user's documents folder.
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.Office.Interop
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Partial Public Class frmImportFromEntity
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one line to the import log, creating the file when it is absent; the folder under My
    ''' Documents must already exist. There is no Try here, so an I/O failure surfaces in whichever
    ''' method called Log.
    ''' </summary>
    Private Sub Log(ByVal strTxt As String)
        Dim LogFileName As String
        LogFileName = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\\ImportLog.txt"
        Dim logWriter As New System.IO.StreamWriter(LogFileName, True)
        logWriter.WriteLine(strTxt)
        logWriter.Close()
    End Sub

    ''' <summary>
    ''' When OpenFile is True, hands the log file to the shell so the program associated with .txt
    ''' opens it, and writes nothing; otherwise appends ErrorString as one line. A failure, such as
    ''' the file not existing when it is to be opened, is written through Log only when LogFile is
    ''' set, and is otherwise swallowed.
    ''' </summary>
    Private Sub TrackError(ByVal ErrorString As String, ByVal OpenFile As Boolean)
        Dim LogFileName As String
        Try
            ' Define the path of error file
            LogFileName = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\\ImportLog.txt"

            ' See if log file has to be opened
            If OpenFile Then
                Process.Start(LogFileName)
            Else
                ' Otherwise open the file and write to it.
                Dim fs As FileStream
                ' FileMode.Append creates the file if needed and already positions the stream at
                ' its end, so the Seek below leaves the position unchanged.
                fs = New FileStream(LogFileName, FileMode.Append, FileAccess.Write)
                ' create a new instance of stream writer
                Dim TraceLogWriter As New StreamWriter(fs)
                ' Position the file pointer to the end of file

                TraceLogWriter.BaseStream.Seek(0, SeekOrigin.End)
                ' log the error string to the file specified by error file name
                TraceLogWriter.WriteLine(ErrorString)
                TraceLogWriter.Close()
            End If
        Catch Excep As Exception
            ' Log can itself throw here, and because this runs inside the Catch, such an exception
            ' leaves TrackError.
            If LogFile Then
                Log("--------------ERROR----------------------------------------------------")
            End If
            If LogFile Then
                Log(Excep.Message)
            End If
            If LogFile Then
                Log(Excep.StackTrace)
            End If
            If LogFile Then
                Log("-----------------------------------------------------------------------")
            End If
        End Try
    End Sub

#Region "Global Variables"
#Region "Declarations"
    Private gStrFileName As String = String.Empty 'full path to the Excel, CSV or XML file being imported from
    Private gStrMapName As String = String.Empty 'String that holds the name of the map file
    Private gStrFileExt As String = String.Empty 'File extension
    Private gStrTableName As String = String.Empty 'sets the table name for use when imported into the Cutomm Entity / Field links table
    Private gIntErrors As Integer = 0 'holder for the number of errors when looing through records
    Private gStrFolderPath As String = String.Empty
    ''' <summary>
    ''' Replaced in Load by the data set read from the file; it stays empty when the file name
    ''' matches none of the four extension checks.
    ''' </summary>
    Private gDs As New DataSet 'declares a new dataset to hold the incoming data from the excel spreadsheet
    Private gDgvCboExcel As New DataGridViewTextBoxCell
    ''' <summary>
    ''' Template cells for the grid columns; gDgvCboField is filled once in the constructor and
    ''' styled in Load.
    ''' </summary>
    Private gDgvCboField As New DataGridViewComboBoxCell
    Private gDgvCboKeyField As New DataGridViewCheckBoxCell
    Private gDgvCboContacts As New DataGridViewComboBoxCell
    Private gDgvCboCompanys As New DataGridViewComboBoxCell
    Private gDgvCboGroups As New DataGridViewComboBoxCell
    Private gDgvCboOpportunities As New DataGridViewComboBoxCell
    Private gStrProgress As String = String.Empty
#End Region
#End Region

#Region "Custom Methods"
    ''' <summary>
    ''' Must complete before Load, since Load reads gStrFileName and gStrMapName and relies on
    ''' gDgvCboField as filled here. An exception partway through leaves the later fields unset; it
    ''' is logged and the form is still created.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
               ByVal HostFramework As Act.Framework.ActFramework, _
               ByVal EntityManager As Act.Framework.CustomEntities.CustomEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), _
               ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode, _
               ByVal strFileName As String, _
               ByVal PreferencesImpact As Preferences_Impact, _
               ByVal PreferencesView As Preferences_View)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim efd As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

        Try

            'Define which parent entity we are importing for
            If EntityTabMode = GallanexEnumorators.EntityTabMode.Contacts Then
                ' Only the record for the active tab is captured; with any other tab mode no
                ' parent record is set and gEntity is not assigned here.
                gContact = HostApplication.ApplicationState.CurrentContact
                gEntity = GallanexEnumorators.ParentEntity.Contact
            ElseIf EntityTabMode = GallanexEnumorators.EntityTabMode.Companies Then
                gCompany = HostApplication.ApplicationState.CurrentCompany
                gEntity = GallanexEnumorators.ParentEntity.Company
            ElseIf EntityTabMode = GallanexEnumorators.EntityTabMode.Groups Then
                gGroup = HostApplication.ApplicationState.CurrentGroup
                gEntity = GallanexEnumorators.ParentEntity.Group
            ElseIf EntityTabMode = GallanexEnumorators.EntityTabMode.Opportunities Then
                gOpportunity = HostApplication.ApplicationState.CurrentOpportunity
                gEntity = GallanexEnumorators.ParentEntity.Opportunity
            End If

            gHostFramework = HostFramework
            gHostApplication = HostApplication
            gEntityManager = EntityManager
            gStrFileName = strFileName
            gStrTableName = EntityManager.ManagedEntity.Name
            gPreferencesImpact = PreferencesImpact
            gPreferencesView = PreferencesView
            ' Logging is switched on just by the presence of DisplayErrors.txt in the same
            ' documents folder; its contents are not read.
            If File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\\DisplayErrors.txt") Then
                LogFile = True
            Else
                LogFile = False
            End If

            ' Creating the import folder first means the default map path built below points into
            ' a directory that exists once this call succeeds.
            If Not System.IO.Directory.Exists(gHostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Import\") Then
                System.IO.Directory.CreateDirectory(gHostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Import\")
            End If

            gStrFolderPath = gHostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Import\"
            ' The map path is kept per parent entity kind in the view preferences, so a path saved
            ' by an earlier import is reused; only when the stored value is empty is the default
            ' both saved and used.
            If PreferencesView.GetValue("Entity.Import." & gEntity.ToString & ".MapFilename") = String.Empty Then
                ' Default map path is folder, entity, table, e.g. "<workgroup>\Gallanex\Import\" +
                ' "Contact" + "." + "Orders" + ".Map.XML" gives
                ' "...\Gallanex\Import\Contact.Orders.Map.XML".
                PreferencesView.SetValue("Entity.Import." & gEntity.ToString & ".MapFilename", String.Format("{0}{1}.{2}.Map.XML", gStrFolderPath, gEntity, gStrTableName))
                gStrMapName = String.Format("{0}{1}.{2}.Map.XML", gStrFolderPath, gEntity, gStrTableName)
            Else
                gStrMapName = PreferencesView.GetValue("Entity.Import." & gEntity.ToString & ".MapFilename")
            End If

            'Setup the field table to be used in the 3rd column for the choice of data to import into
            If LogFile Then Log("Populate the global field combo box")
            If LogFile Then Log("============================")
            ' Before sorting, the list holds a blank choice, the entity's ID field (for an entity
            ' named Orders, "OrdersID") and Record Manager, followed by the custom field aliases.
            gDgvCboField.Items.Clear()
            gDgvCboField.Items.Add("")
            gDgvCboField.Items.Add(EntityManager.ManagedEntity.Name & "ID")
            gDgvCboField.Items.Add("Record Manager")
            For Each efd In EntityManager.GetCustomEntityFieldDescriptors()
                'Only Populate the combo with fields that can actualy hold data!!!!
                If Not efd.Alias Is Nothing Then
                    If Not efd.IsReadOnly Then
                        gDgvCboField.Items.Add(efd.Alias)
                        If LogFile Then Log(efd.Alias.ToString)
                    End If
                End If
            Next
            ' Sorting orders the choices alphabetically; the blank entry stays first because an
            ' empty string compares lower than any other text.
            gDgvCboField.Sorted = True

        Catch Excep As Exception
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(Excep.Message)
            If LogFile Then Log(Excep.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
            LogError.Write(Excep, "frmSelectEvent_New")
        End Try

    End Sub
#End Region

#Region "Form Events"

    ''' <summary>
    ''' The Excel readers take their sheet from cboSheetNames.Text, which is read only after
    ''' GetSheetName has run; DataGridColumns builds the columns before either LoadMap or
    ''' FillDataGridView adds rows.
    ''' </summary>
    Private Sub frmImportFromEntity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            gDgvCboField.FlatStyle = FlatStyle.Flat
            gDgvCboField.DropDownWidth = 300
            GetSheetName(gStrFileName)
            cboChildRecordMerge.SelectedIndex = 0
            DataGridColumns()

            ' The test ignores case through ToUpper; for example Report.XlSx becomes REPORT.XLSX
            ' and goes to getDataFromXLSX, while a name ending .xlsx never matches the .XLS test
            ' because EndsWith compares the whole tail.
            If gStrFileName.ToUpper.EndsWith(".XML") Then
                gDs = getDataFromXML(gStrFileName)
            ElseIf gStrFileName.ToUpper.EndsWith(".XLSX") Then
                gDs = getDataFromXLSX(gStrFileName, cboSheetNames.Text.ToString)
            ElseIf gStrFileName.ToUpper.EndsWith(".XLS") Then
                gDs = getDataFromXLS(gStrFileName, cboSheetNames.Text.ToString)
            ElseIf gStrFileName.ToUpper.EndsWith(".CSV") Then
                gDs = getDataFromCSV(gStrFileName)
            End If

            ' A saved map, when present, takes over filling the grid; without one FillDataGridView
            ' fills it from gDs. Each path has its own Try, so a failure there is logged with its
            ' own tag and the outer handler is not reached.
            If IO.File.Exists(gStrMapName) Then
                Try
                    LoadMap(gStrMapName)
                Catch Excep As Exception
                    If LogFile Then Log("--------------ERROR----------------------------------------------------")
                    If LogFile Then Log(Excep.Message)
                    If LogFile Then Log(Excep.StackTrace)
                    If LogFile Then Log("-----------------------------------------------------------------------")
                    LogError.Write(Excep, "frmSelectEvent_Load:Load")
                End Try
            Else
                Try
                    FillDataGridView()
                Catch Excep As Exception
                    If LogFile Then Log("--------------ERROR----------------------------------------------------")
                    If LogFile Then Log(Excep.Message)
                    If LogFile Then Log(Excep.StackTrace)
                    If LogFile Then Log("-----------------------------------------------------------------------")
                    LogError.Write(Excep, "frmSelectEvent_Load:New")
                End Try
            End If
        Catch Excep As Exception
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(Excep.Message)
            If LogFile Then Log(Excep.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
            LogError.Write(Excep, "frmSelectEvent_Load")
        End Try
    End Sub

    ''' <summary>
    ''' CancelAsync only requests that the worker for the current parent kind stop; the worker must
    ''' notice the request itself. The button is hidden at once, before the worker has actually
    ''' stopped, and nothing happens when gEntity matches none of the four kinds.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            If gEntity = GallanexEnumorators.ParentEntity.Contact Then
                bgwContact.CancelAsync()
                btnCancel.Visible = False
            ElseIf gEntity = GallanexEnumorators.ParentEntity.Company Then
                bgwCompany.CancelAsync()
                btnCancel.Visible = False
            ElseIf gEntity = GallanexEnumorators.ParentEntity.Group Then
                bgwGroup.CancelAsync()
                btnCancel.Visible = False
            ElseIf gEntity = GallanexEnumorators.ParentEntity.Opportunity Then
                bgwOpportunity.CancelAsync()
                btnCancel.Visible = False
            End If
        Catch Excep As Exception
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(Excep.Message)
            If LogFile Then Log(Excep.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
            LogError.Write(Excep, "btnImport_Click")
        End Try
    End Sub

#End Region

End Class
