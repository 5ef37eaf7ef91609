Imports System.Reflection

Public Class AssemblyInfo
    Dim myType As Type
#Region " ASSEMBLY INFO IN DESCRIPTION AND COPYWRIT "
    Public Sub New()
        myType = Me.GetType()
    End Sub

    Public ReadOnly Property BetaRelease() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property FREEWARE() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property NetworkVersion() As String
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property SKU() As String
        Get
            Return "DCDIT10"
        End Get
    End Property
    Public ReadOnly Property FileVersion() As String
        Get
            Dim oVersionInfo As System.Diagnostics.FileVersionInfo
            oVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(myType.Assembly.Location)
            Return oVersionInfo.FileVersion.ToString
        End Get
    End Property

    Public ReadOnly Property WebAboutPage() As String
        Get
            Return "https://www.addin-vendor.example/toolkit.aspx"
        End Get
    End Property

    Public ReadOnly Property ProductDescription() As String
        Get
            Return "Gallanex Toolkit allows you to change top level views names like 'Contacts to Customers' and 'Opportunities to Projects'."
        End Get
    End Property

    Public ReadOnly Property RegisterFile() As String
        Get
            Return "dcdit.drv"
        End Get
    End Property

    Public ReadOnly Property AsmName() As String
        Get
            Return myType.Assembly.GetName.Name.ToString
        End Get
    End Property
    Public ReadOnly Property AsmFQName() As String
        Get
            Return myType.Assembly.GetName.FullName.ToString
        End Get
    End Property
    Public ReadOnly Property CodeBase() As String
        Get
            Return myType.Assembly.CodeBase
        End Get
    End Property
    Public ReadOnly Property Copyright() As String
        Get
            Dim attributeType As Type = GetType(AssemblyCopyrightAttribute)
            Dim attributes() As Object = _
              myType.Assembly.GetCustomAttributes(attributeType, False)
            Dim attribute As AssemblyCopyrightAttribute = CType(attributes(0), AssemblyCopyrightAttribute)
            Return attribute.Copyright
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Dim attributeType As Type = GetType(AssemblyCompanyAttribute)
            Dim attributes() As Object = _
              myType.Assembly.GetCustomAttributes(attributeType, False)
            Dim attribute As AssemblyCompanyAttribute = CType(attributes(0), AssemblyCompanyAttribute)
            Return attribute.Company
        End Get
    End Property
    Public ReadOnly Property Description() As String
        Get
            Dim attributeType As Type = GetType(AssemblyDescriptionAttribute)
            Dim attributes() As Object = _
              myType.Assembly.GetCustomAttributes(attributeType, False)
            Dim attribute As AssemblyDescriptionAttribute = CType(attributes(0), AssemblyDescriptionAttribute)
            Return attribute.Description
        End Get
    End Property
    Public ReadOnly Property Product() As String
        Get
            Dim attributeType As Type = GetType(AssemblyProductAttribute)
            Dim attributes() As Object = _
              myType.Assembly.GetCustomAttributes(attributeType, False)
            Dim attribute As AssemblyProductAttribute = CType(attributes(0), AssemblyProductAttribute)
            Return attribute.Product
        End Get
    End Property
    Public ReadOnly Property Title() As String
        Get
            Dim attributeType As Type = GetType(AssemblyTitleAttribute)

            Dim attributes() As Object = _
              myType.Assembly.GetCustomAttributes(attributeType, False)
            Dim attribute As AssemblyTitleAttribute = CType(attributes(0), AssemblyTitleAttribute)
            Return attribute.Title
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get

            Return myType.Assembly.GetName.Version.ToString
        End Get
    End Property
#End Region
End Class

Public Class returnValue
    Public ContactCount As Integer = 0
    Public EmailCount As Integer = 0
    Public HistoryCount As Integer = 0
    Public maxCount As Integer = 0
    Public ErrorMessage As String = ""
    Public LogFile As String = ""
End Class

Public Class Notification
    Public Shared Function OnSchedule(ByVal HostFramework As Act.Framework.ActFramework, _
                                        ByVal notificationID As String, ByVal lPreview As Boolean) As returnValue
        Dim lReturnValue As New returnValue

        'Log
        Dim lLogFile As New Gallanex.Common.Utilities.LogFile(True, "notification." & notificationID)
        lReturnValue.LogFile = Utilities.GallanexEnumorators.GetPreferencePath & "\" & Utilities.GallanexEnumorators.GallanexSupportFolder & "\LogFiles\LogFile." & "Notification." & notificationID & ".txt"
        lLogFile.Record("START OnSchedule " & notificationID)

        Try
            Dim lCurrentWorkDir As String = String.Empty
            Dim lDatabaseName As String = "_Startup"

            If HostFramework.IsLoggedOn Then
                lCurrentWorkDir = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                lDatabaseName = HostFramework.CurrentDatabase
            End If
            Dim preferences As New Classes.Preferences_Impact(Utilities.GallanexEnumorators.GetPreferencePath & "\" & Utilities.GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", lCurrentWorkDir, lDatabaseName)
            preferences.CurrentDatabaseName = lDatabaseName
            Dim ds As DataSet = preferences.GetNotificationDataSet("")


            Dim row As DataRow = Nothing
            For Each r As DataRow In preferences.GetNotificationDataSet("").Tables(0).Rows
                If r.Item("ID") = notificationID Then
                    row = r
                    Exit For
                End If
            Next
            If row Is Nothing Then
                lLogFile.Record("ERROR: ROW NOT FOUND!")
                lReturnValue.ErrorMessage = "ERROR: ROW NOT FOUND!"
                Return lReturnValue
            End If

            'LOGGING NOW
            Dim l_list As Act.Framework.Contacts.ContactList = Nothing
            Dim l_set As New DataSet
            Dim l_query As Boolean = True
            If row("Action_Group").ToString.StartsWith("SELECT") Then
                lLogFile.Record("SELECT: " + row("Action_Select"))
                l_set = Gallanex.Common.Data.SQL.getSQLDataSet(HostFramework, Utilities.GallanexEnumorators.EntityDataMode.ReadFresh, row("Action_Select").ToString)
            Else
                Dim isGroup As Boolean = Gallanex.Common.Data.SQL.IsGUID(row("Action_Group"))
                If isGroup Then
                    l_query = True
                    lLogFile.Record("GROUP: " & Utilities.Computer.JustFileName(row("Action_Query")))
                    Try
                        Dim gp As Act.Framework.Groups.Group

                        gp = Classes.Groups.GetGroupByGuid(HostFramework, New System.Guid(row("Action_Group").ToString))
                        If gp IsNot Nothing Then
                            l_list = gp.GetContacts(Nothing)
                        End If
                    Catch ex As Exception
                        lLogFile.Record("ERROR grp.GetContacts:" & ex.Message)
                    End Try
                Else
                    l_query = False
                    lLogFile.Record("QUERY: " & Utilities.Computer.JustFileName(row("Action_Query")))
                    Dim fileName As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\queries\" & Utilities.Computer.JustFileName(row("Action_Query"))
                    If Not IO.File.Exists(fileName) Then
                        lLogFile.Record("ERROR: COULD NOT FIND THE QUERY FILE:" & fileName)
                        lReturnValue.ErrorMessage = "ERROR: COULD NOT FIND THE QUERY FILE:" & fileName
                        Return lReturnValue
                    End If

                    Try
                        Dim val As Act.Framework.Lookups.Criteria() = Nothing
                        Using q As New IO.FileStream(fileName, IO.FileMode.Open)
                            val = HostFramework.Lookups.LoadLookupCriteria(q)
                        End Using
                        Dim lookup As Act.Framework.Lookups.ContactLookup = HostFramework.Lookups.LookupContactsReplace(val, True, True)
                        l_list = lookup.GetContacts(Nothing)

                        lLogFile.Record("FOUND " & l_list.Count.ToString & " contacts")
                    Catch ex As Act.Framework.Lookups.CriteriaValidationException
                        lLogFile.Record("ERROR CriteriaValidationException :" & ex.Message)
                    Catch ex As Exception
                        lLogFile.Record("ERROR GetContacts:" & ex.Message)
                    End Try
                End If
            End If
            Dim totalupdates As Int16 = 0
            If row("Action_Group").ToString.StartsWith("SELECT") Then
                totalupdates = l_set.Tables(0).Rows.Count
            Else
                If l_list Is Nothing Then
                    lLogFile.Record("ERROR: NO CONTACT LIST")
                    lReturnValue.ErrorMessage = "ERROR: NO CONTACT LIST"
                    Return lReturnValue
                End If
                totalupdates = l_list.Count
            End If
            Try
                totalupdates = System.Convert.ToInt32(Utilities.Strings.StripNonNumeric(row("Email_AutoSendCount")))
            Catch ex As Exception
            End Try

            If row("Action_Group").ToString.StartsWith("SELECT") Then
                If totalupdates > l_set.Tables(0).Rows.Count Then
                    totalupdates = l_set.Tables(0).Rows.Count
                End If
            Else
                If totalupdates > l_list.Count Then
                    totalupdates = l_list.Count
                End If
            End If

            lReturnValue.maxCount = totalupdates

            'SHOW APPLICATION PROGRESSBAR NOW
            Dim progressForm As New Utilities.frmProgressBarwithTitle
            With progressForm
                .TopMost = False
                .Text = row("Action_Name").ToString
                .lblTitle.Text = "..."
                .ProgressBar1.Maximum = totalupdates
                .ProgressBar1.Value = 0
                .Visible = True
                .Show()
                .Refresh()
                .Opacity = 1.0
                .Focus()
                .Enabled = True
                .Invalidate()
            End With

            'POINT TO WORK
            'CREATE OUTLOOK SESSION

            Dim oApplication As Microsoft.Office.Interop.Outlook.Application = Nothing
            Dim oApplicationWord As Microsoft.Office.Interop.Word.Application = Nothing
            If row("Action_Type") = "NOTIFICATION" Then
                oApplication = New Microsoft.Office.Interop.Outlook.Application
                If oApplication Is Nothing Then
                    Try
                        oApplication = DirectCast(CreateObject("Outlook.Application"), Microsoft.Office.Interop.Outlook.Application)
                    Catch ex As Exception
                        Utilities.LogError.Write(ex, "CreateObject:Outlook.Application")
                    End Try
                End If

                If row("Email_AttachmentTemplate") <> "" Then


                    oApplicationWord = New Microsoft.Office.Interop.Word.Application
                    If oApplicationWord Is Nothing Then
                        Try
                            oApplicationWord = DirectCast(CreateObject("Word.Application"), Microsoft.Office.Interop.Word.Application)
                        Catch ex As Exception
                            Utilities.LogError.Write(ex, "CreateObject:Word.Application.Exception")
                        End Try
                    End If
                    If IO.File.Exists(Utilities.LogError.DisplayErrorsFileName) Then
                        oApplicationWord.Visible = True
                    End If
                End If
            End If

            Try
            Dim listsPreferences As Gallanex.Common.DocEngine.PreferencesDataSet = New Gallanex.Common.DocEngine.PreferencesDataSet(Utilities.GallanexEnumorators.GetPreferencePath & "\" & Utilities.GallanexEnumorators.GallanexSupportFolder & "\Gallanex.Common.DocEngine\")
            'LOOP
            Dim emailcount As Integer = 0
            If row("Action_Group").ToString.StartsWith("SELECT") Then
                Select Case (row("Action_Type").ToString.ToUpper)
                    Case "NOTIFICATION"
                        'Act History
                        Try
                            Dim d As DataRow
                            For Each d In l_set.Tables(0).Rows
                                Dim oContact As Act.Framework.Contacts.Contact = Gallanex.Common.Classes.Contacts.GetContactByGuid(HostFramework, New System.Guid(d("CONTACT CONTACTID").ToString))

                                If Not oContact Is Nothing Then
                                    lReturnValue.ContactCount += 1
                                    Dim lHistoryTypeNotification As Act.Framework.Histories.HistoryType = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.Notification)
                                    Dim lRegarding As String = "ACT Notification " + row("Action_Name")
                                    If d.Table.Columns("OPPORTUNITY OPPORTUNITY_NAME") IsNot Nothing Then
                                        lRegarding = lRegarding & " -  " & d("OPPORTUNITY OPPORTUNITY_NAME").ToString
                                    Else
                                        If d.Table.Columns("Opportunity OPPORTUNITYID") IsNot Nothing Then
                                            lRegarding = lRegarding & " -  " & d("OPPORTUNITY OPPORTUNITYID").ToString
                                        End If
                                    End If

                                    Dim criteria_one As Act.Framework.ComparisonFilterCriteria = New Act.Framework.ComparisonFilterCriteria(New Act.Framework.Histories.HistoryFieldDescriptor(Act.Framework.Histories.HistoryField.Regarding), Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, lRegarding)
                                    Dim criteria(0) As Act.Framework.IFilterCriteria
                                    criteria(0) = New Act.Framework.FilterClause(criteria_one)

                                    Dim sorts(0) As Act.Framework.Histories.HistorySortCriteria
                                    Dim list As New ArrayList
                                    Dim fdTime As New Act.Framework.Histories.HistoryFieldDescriptor(Act.Framework.Histories.HistoryField.CreateTime)
                                    Dim sortDate As New Act.Framework.Histories.HistorySortCriteria(fdTime, System.ComponentModel.ListSortDirection.Descending)
                                    list.Add(sortDate)
                                    list.CopyTo(sorts)
                                    Dim l_histories As Act.Framework.Histories.HistoryList = Nothing
                                    Dim l_history As Act.Framework.Histories.History = Nothing
                                    l_histories = HostFramework.Histories.GetHistories(sorts, oContact, criteria)

                                    If l_histories.Count = 0 Or lPreview = True Then

                                        progressForm.ProgressBar1.PerformStep()
                                        Cursor.Current = Cursors.WaitCursor
                                        Automation.ActionEmailHTML(HostFramework, oApplication, oApplicationWord, row, d, oContact, lLogFile, listsPreferences, lPreview) 'Send Email
                                        lReturnValue.EmailCount += 1
                                        emailcount += 1

                                        'CREATE HISTORY
                                        l_history = HostFramework.Histories.CreateHistory
                                        l_history.ContactList = HostFramework.Contacts.GetContactAsContactList(oContact)
                                        l_history.CreateUserID = (HostFramework.Contacts.GetMyRecord).ID
                                        l_history.Details = lRegarding & " sent."
                                        l_history.Regarding = lRegarding
                                        l_history.HistoryType = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.Notification)
                                        l_history.StartTime = Now.Date
                                        l_history.EndTime = Now.Date
                                        l_history.Update()
                                        lReturnValue.HistoryCount += 1

                                        'THIS WILL CREATE AN ACTIVITY
                                        If row("IncomingEmail_Action").ToString.ToUpper = "ACTIVITY" Then
                                            Automation.ActionActivity(HostFramework, row, oContact, lLogFile)
                                        End If

                                        If emailcount >= totalupdates Then
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                        Catch ex As Exception
                            lReturnValue.ErrorMessage = ex.Message
                        End Try

                End Select
            Else
                For Each l As Act.Framework.Contacts.Contact In l_list
                    Try
                        progressForm.lblTitle.Text = l.FullName.ToString
                    Catch ex As Exception
                    End Try

                    If row("Options_UpdateAfter") = True Then
                        Dim f As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(row("Options_UpdateField").ToString, HostFramework)
                        If Not f Is Nothing Then
                            Select Case f.ACTFieldType
                                Case Act.Framework.Database.FieldDataType.Number, Act.Framework.Database.FieldDataType.Text, Act.Framework.Database.FieldDataType.PhoneNumber, Act.Framework.Database.FieldDataType.MultilineText, Act.Framework.Database.FieldDataType.Email, Act.Framework.Database.FieldDataType.URL, Act.Framework.Database.FieldDataType.Uppercase
                                    f.SetValue(l, row("Options_UpdateValue"))
                                Case Act.Framework.Database.FieldDataType.Time, Act.Framework.Database.FieldDataType.ShortDate, Act.Framework.Database.FieldDataType.MediumDate, Act.Framework.Database.FieldDataType.LongDate
                                    If CBool(row("Options_UpdatewithToday")) = True Then
                                        f.SetValue(l, Now.Date)
                                    Else
                                        f.SetValue(l, System.Convert.ToDateTime(row("Options_UpdateValue")))
                                    End If
                                Case Act.Framework.Database.FieldDataType.Telephone
                                Case Act.Framework.Database.FieldDataType.Currency
                                    f.SetValue(l, System.Convert.ToDecimal(row("Options_UpdateValue")))
                                Case Act.Framework.Database.FieldDataType.Percentage
                                    f.SetValue(l, System.Convert.ToDecimal(row("Options_UpdateValue")))
                                Case Act.Framework.Database.FieldDataType.Rating
                                    f.SetValue(l, row("Options_UpdateValue"))
                                Case Act.Framework.Database.FieldDataType.Integer
                                    f.SetValue(l, System.Convert.ToInt32(row("Options_UpdateValue")))
                                Case Act.Framework.Database.FieldDataType.Quantity
                                Case Act.Framework.Database.FieldDataType.YesNo
                                    If row("Options_UpdateValue").ToString = "TRUE" Then
                                        f.SetValue(l, True)
                                    Else
                                        f.SetValue(l, False)
                                    End If
                            End Select

                            Try
                                l.Update()
                            Catch ex As Exception
                                lLogFile.Record("ERROR UPDATE: " & ex.Message)
                            End Try
                        End If

                    End If


                    emailcount += 1
                    If emailcount >= totalupdates Then
                        Exit For
                    End If
                Next
            End If
            Finally
            If Not oApplicationWord Is Nothing Then
                oApplicationWord.Quit()
                oApplicationWord = Nothing
            End If
            End Try


            lLogFile.Record("UPDATED " & totalupdates.ToString & " contacts")
            progressForm.Hide()
            progressForm.Dispose()
            progressForm = Nothing
            Return lReturnValue
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class

#Region "Persistent - Task Scheduler - How to add"
Public Class TaskScheduler
    ' Reference Microsoft.Win32.TaskScheduler
    Private TaskService As New Microsoft.Win32.TaskScheduler.TaskService

    Public Property Report() As Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT

    Private _taskName As String
    Public Property TaskName() As String
        Get
            Return _taskName
        End Get
        Set(ByVal value As String)
            _taskName = value
        End Set
    End Property

    ''' <summary>Gets the current task.</summary>
    Public ReadOnly Property CurrentTask() As Microsoft.Win32.TaskScheduler.Task
        Get
            If Not Report Is Nothing Then
                Return TaskService.FindTask(TaskName, True)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>Initializes a new instance of the <see cref="TaskScheduler" /> class.</summary>
    ''' <param name="taskname">Name of the task.</param>
    Public Sub New(ByVal taskname As String)
        Me.TaskName = taskname
    End Sub
End Class
#End Region
