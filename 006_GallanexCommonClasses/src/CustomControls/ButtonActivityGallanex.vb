' A designer-configured button that, when clicked at run time, creates a calendar activity for the
' contacts behind the bound record or the current host view. Designer properties hold the activity
' type and user. When Activity_Extended is on, they also hold a date anchor, offset, start time,
' duration and a bracketed regarding template; while it is off, the getters blank these out. The
' click handler resolves, in order, the activity type, contacts, dates, regarding text, edit style
' and calendar user, then passes them to Activities.NewActivity. Most missing pieces stop it with
' an error message box. MergeStringUsingBrackets and getValueofCurrentRecord supply field values,
' and RunWizard and LoadPreferences open wzdActivityButtons to edit the settings.
#Region " Imports "

Imports System.ComponentModel
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Act.Framework.MutableEntities

#End Region

Namespace CustomControls
Partial Public Class ButtonActivityGallanex
    Inherits ButtonGallanex

#Region " Button Code "

    ''' <summary>
    ''' Raised while the settings wizard is running. LoadPreferences clears it only when the wizard
    ''' returns OK, and RunWizard clears it afterwards in every case.
    ''' </summary>
    Public Property RunDesignerWizard() As Boolean = True

    ''' <summary>
    ''' Acts only in design mode and does nothing at run time. The flag is set around
    ''' LoadPreferences and always reset afterwards, whatever the wizard returned, so a cancelled
    ''' wizard does not leave it raised.
    ''' </summary>
    Public Sub RunWizard()
        Try
            If DesignMode Then
                Me.RunDesignerWizard = True
                LoadPreferences()
                Me.RunDesignerWizard = False
            End If 'If (Me.DesignMode = True) Then
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RunWizard")
        End Try
    End Sub

#End Region

#Region " Properties"

    ''' <summary>
    ''' Read by the click handler through NzString. A blank value becomes "Call", and a name the
    ''' host does not know also falls back to "Call".
    ''' </summary>
    <Category("Custom"), Browsable(True), Description("Set the activity type "),
   DefaultValue("Call"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Activity_Type() As String = "Call"

    <Category("Custom"), Browsable(True), Description("Set the selected user "),
   DefaultValue(""), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Activity_User() As String = String.Empty

    ''' <summary>
    ''' Copied into tmpOpenForEdit and passed as the open-for-edit argument of
    ''' Activities.NewActivity.
    ''' </summary>
    <Category("Custom"), Browsable(True), Description("Set the activity extended values "),
   DefaultValue(True)>
    Public Property Activity_Edit() As Boolean = True

    ''' <summary>
    ''' Works together with Activity_User: the named user's calendar is used only when this is True
    ''' and the user name is not blank.
    ''' </summary>
    <Category("Custom"), Browsable(True), Description("Set the activity user "),
  DefaultValue(False)>
    Public Property Activity_UseUser() As Boolean = False

    <Category("Custom"), Browsable(True), Description("Set the activity extended values "),
   DefaultValue(False)>
    Public Property Activity_Extended() As Boolean = False

    ''' <summary>
    ''' Returns empty while Activity_Extended is False, whatever was stored. The click handler then
    ''' replaces a blank template with the activity type name, so a stored "" yields regarding
    ''' "Call" for a Call activity.
    ''' </summary>
    <Category("Custom"), Browsable(True), Description("Set the activity regarding value "),
    DefaultValue("Call"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Activity_Regarding() As String
        Get
            If Activity_Extended = False Then
                Return String.Empty
            Else
                If String.IsNullOrWhiteSpace(_Activity_Regarding) Then
                    Return String.Empty
                Else
                    Return _Activity_Regarding
                End If
            End If
        End Get
        Set(ByVal Value As String)
            _Activity_Regarding = Value
        End Set
    End Property
    Private _Activity_Regarding As String = ""

    <Category("Custom"), Browsable(True), Description("Set the activity start date "),
    DefaultValue("Today"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Activity_AnchorField() As String
        Get
            ' While extended, a blank stored value reads as "Today". Anything not among the
            ' keywords the click handler recognizes is treated as a field name on the current
            ' record.
            If Activity_Extended = False Then
                Return String.Empty
            Else
                If String.IsNullOrWhiteSpace(_Activity_AnchorField) Then
                    Return "Today"
                Else
                    Return _Activity_AnchorField
                End If
            End If
        End Get
        Set(ByVal Value As String)
            _Activity_AnchorField = Value
        End Set
    End Property
    Private _Activity_AnchorField As String = "Today"

    <Category("Custom"), Browsable(True), Description("Set the activity start time "),
    DefaultValue("9:00am"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Activity_AnchorTime() As String
        Get
            ' The click handler parses this with Date.TryParse, so "2:30pm" gives a start of
            ' 14:30. "TIMELESS", in any case, makes a timeless activity instead.
            If Activity_Extended = False Then
                Return String.Empty
            Else
                If String.IsNullOrWhiteSpace(_Activity_AnchorTime) Then
                    Return "9:00am"
                Else
                    Return _Activity_AnchorTime
                End If
            End If
        End Get
        Set(ByVal Value As String)
            _Activity_AnchorTime = Value
        End Set
    End Property
    Private _Activity_AnchorTime As String = "9:00am"

    <Category("Custom"), Browsable(True), Description("Set the activity start date offset "),
    DefaultValue(0), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Activity_AnchorOffset() As Integer
        Get
            ' Added to the anchor's base day count. With anchor "NEXT WEEK" and offset 2, the
            ' activity moves 9 days ahead.
            If Activity_Extended = False Then
                Return 0
            Else
                Return _Activity_AnchorOffset
            End If
        End Get
        Set(ByVal Value As Integer)
            _Activity_AnchorOffset = Value
        End Set
    End Property
    Private _Activity_AnchorOffset As Integer = 0

    <Category("Custom"), Browsable(True), Description("Set the activity minutes "),
    DefaultValue(0), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Activity_AnchorMinutes() As Integer
        Get
            ' A stored value of zero or less reads as 15 while extended, so an activity always has
            ' a positive duration in that mode.
            If Activity_Extended = False Then
                Return 0
            Else
                If _Activity_AnchorMinutes <= 0 Then
                    Return 15
                Else
                    Return _Activity_AnchorMinutes
                End If
            End If
        End Get
        Set(ByVal Value As Integer)
            _Activity_AnchorMinutes = Value
        End Set
    End Property
    Private _Activity_AnchorMinutes As Integer = 15

    <Category("Custom"), Browsable(True), Description("Set the activity start date offset type "),
    DefaultValue(""), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Activity_AnchorOffsetType() As String
        Get
            ' Only an exact "Calendar Days", ignoring case, adds plain days. Any other non-blank
            ' text sends the offset through DateString.GetBusinessDays.
            If Activity_Extended = False Then
                Return String.Empty
            Else
                If String.IsNullOrWhiteSpace(_Activity_AnchorOffsetType) Then
                    Return "Calendar Days"
                Else
                    Return _Activity_AnchorOffsetType
                End If
            End If
        End Get
        Set(ByVal Value As String)
            _Activity_AnchorOffsetType = Value
        End Set
    End Property
    Private _Activity_AnchorOffsetType As String = "Calendar Days"

#End Region

#Region " Functions "

    Public Sub New()
        MyBase.New()
        ' With DialogResult.None, clicking the button does not set or close the parent form's
        ' dialog result.
        Me.DialogResult = System.Windows.Forms.DialogResult.None
        Me.ButtonText = "Create Activity"
        ' The host references are taken only when an application instance exists. Otherwise they
        ' keep whatever the base class holds, and the click handler reports them as unavailable.
        If Act.UI.ActApplication.Instance IsNot Nothing Then
            Me.HostApplication = Act.UI.ActApplication.Instance
            Me.HostFramework = Act.UI.ActApplication.Instance.ActFramework
        End If  'If it is set
    End Sub

    ''' <summary>
    ''' Returns True only when the wizard closes with OK. Cancel and any exception, which is logged,
    ''' return False.
    ''' </summary>
    Public Function LoadPreferences() As Boolean
        Try
            Me.RunDesignerWizard = True
            Me.Text = Me.ButtonText
            ' The wizard receives this button and edits its properties. Using disposes the dialog
            ' on each exit path, including the Return statements inside the block.
            Using _wzd As New wzdActivityButtons(Me, HostFramework)
            If _wzd.ShowDialog(Me.HostApplication) = Windows.Forms.DialogResult.OK Then
                Me.RunDesignerWizard = False
                Return True
            Else
                Return False
            End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "CompanyTextBox:LoadPreferences")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Trims non-blank input and maps Nothing, "" or whitespace to the default. For example, "
    ''' Meeting " becomes "Meeting" and "  " becomes the default.
    ''' </summary>
    Private Function NzString(ByVal value As String, ByVal defaultValue As String) As String
        If String.IsNullOrWhiteSpace(value) Then
            Return defaultValue
        End If
        Return value.Trim()
    End Function

    ''' <summary>
    ''' The time of day is dropped from baseDate before adding. With "calendar days" and offset 9,
    ''' day D at 16:00 becomes midnight of D+9.
    ''' </summary>
    Private Function AddActivityOffset(ByVal baseDate As Date, ByVal offsetDays As Integer, ByVal offsetType As String) As Date
        If String.Equals(offsetType, "Calendar Days", StringComparison.OrdinalIgnoreCase) Then
            Return baseDate.Date.AddDays(offsetDays)
        End If
        Return DateString.GetBusinessDays(baseDate.Date, offsetDays)
    End Function

    Private Sub Button_Click(sender As System.Object, e As System.EventArgs) Handles MyBase.Click
        ' Clicks in the designer must not touch the host, so they do nothing.
        If Me.DesignMode Then Return

        Try
            ' The Finally block restores the cursor, which also covers every early Return below.
            Windows.Forms.Cursor.Current = Cursors.WaitCursor


            If HostApplication Is Nothing Then
                System.Windows.Forms.MessageBox.Show("HostApplication is not available.", "RunCode", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                Return
            End If

            If HostFramework Is Nothing Then
                System.Windows.Forms.MessageBox.Show("HostFramework is not available.", "RunCode", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                Return
            End If

            If HostFramework.Activities Is Nothing Then
                System.Windows.Forms.MessageBox.Show("ACT Activities service is not available.", "RunCode", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                Return
            End If

            Dim actTypeName As String = NzString(Activity_Type, "Call")
            Dim actType = HostFramework.Activities.GetActivityType(actTypeName)
            ' When the configured type is unknown, the handler retries with "Call". The retry is
            ' skipped when the name already is "Call", since it would look up the same type again.
            If actType Is Nothing AndAlso Not String.Equals(actTypeName, "Call", StringComparison.OrdinalIgnoreCase) Then
                actType = HostFramework.Activities.GetActivityType("Call")
            End If

            If actType Is Nothing Then
                System.Windows.Forms.MessageBox.Show("The activity type could not be found. Tried '" & actTypeName & "' and 'Call'.", "RunCode", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                Return
            End If

            Dim tmpTimeless As Boolean = False
            Dim tmpOpenForEdit As Boolean = Me.Activity_Edit
            Dim tmpExtended As Boolean = Me.Activity_Extended
            Dim tmpContacts As Act.Framework.Contacts.ContactList = Nothing
            ' The bound record's own contacts come first. A failing GetContacts or cast is treated
            ' as having no contacts, and the current view is used instead.
            If Me.EntityBindingSource IsNot Nothing AndAlso Me.EntityBindingSource.Current IsNot Nothing Then
                Try
                    tmpContacts = CType(Me.EntityBindingSource.Current.GetContacts(Nothing), Act.Framework.Contacts.ContactList)
                Catch
                    tmpContacts = Nothing
                End Try
            End If
            If tmpContacts Is Nothing Then
                If HostApplication.ApplicationState Is Nothing Then
                    System.Windows.Forms.MessageBox.Show("ACT ApplicationState is not available.", "RunCode", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                    Return
                End If

                ' Contacts are taken from the view's current contact, or from the current
                ' opportunity's contacts in the opportunity detail view.
                Select Case HostApplication.CurrentViewName

                    Case "Act.UI.IContactDetailView", "Act.UI.IContactListView", "Act.UI.ICompanyDetailView", "Act.UI.IGroupDetailView", "Act.UI.ICalendarView", "Act.UI.ITaskView"
                        If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
                            tmpContacts = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                        End If

                    Case "Act.UI.IOpportunityDetailView"
                        If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                            tmpContacts = HostApplication.ApplicationState.CurrentOpportunity.GetContacts(Nothing)
                        End If

                    ' In views not listed here, the handler returns silently, without a message.
                    Case Else
                        ' Not a detail view we know how to resolve
                        Return
                End Select
            End If

            If tmpContacts Is Nothing Then
                System.Windows.Forms.MessageBox.Show("No contact could be found for the current ACT view: " & HostApplication.CurrentViewName, "RunCode", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                Return
            End If

            ' These are the values used when Activity_Extended is off: today 09:00 to 09:15, an
            ' empty regarding and not timeless.
            Dim tmpDate As Date = Now.Date
            Dim tmpStart As Date = tmpDate.AddHours(9)
            Dim tmpEnd As Date = tmpStart.AddMinutes(15)

            Dim tmpRegardingResolved As String = ""
            If tmpExtended Then
                Dim actDateField As String = NzString(Me.Activity_AnchorField, "Today")
                Dim actOffsetType As String = NzString(Me.Activity_AnchorOffsetType, "Calendar Days")
                Dim actStartTime As String = NzString(Me.Activity_AnchorTime, "9:00am")
                ' An empty regarding template falls back to the activity type name, for example
                ' "Call".
                Dim actRegarding As String = NzString(Me.Activity_Regarding, actTypeName)
                Dim actOffsetValue As Integer = Me.Activity_AnchorOffset
                Dim activityMinutes As Integer = Me.Activity_AnchorMinutes
                If activityMinutes <= 0 Then
                    activityMinutes = 15
                End If

                ' Keywords are matched ignoring case. Each one adds a fixed day count plus the
                ' offset: 1, 7, 30, 90 or 364. "TODAY" ignores the offset and the offset type.
                Select Case actDateField.ToUpperInvariant()
                    Case "TODAY"
                        tmpDate = Now.Date
                    Case "TOMORROW"
                        tmpDate = AddActivityOffset(Now.Date, 1 + actOffsetValue, actOffsetType)
                    Case "NEXT WEEK"
                        tmpDate = AddActivityOffset(Now.Date, 7 + actOffsetValue, actOffsetType)
                    Case "NEXT MONTH"
                        tmpDate = AddActivityOffset(Now.Date, 30 + actOffsetValue, actOffsetType)
                    Case "NEXT QUARTER"
                        tmpDate = AddActivityOffset(Now.Date, 90 + actOffsetValue, actOffsetType)
                    Case "NEXT YEAR"
                        tmpDate = AddActivityOffset(Now.Date, 364 + actOffsetValue, actOffsetType)
                    ' Any other text is read as a field name on the bound record. A value that
                    ' cannot convert to Date throws and leaves today. A DateTime.MinValue result
                    ' also keeps today. The offset is then applied, so a field holding day D with
                    ' offset 3 in calendar days gives D+3.
                    Case Else
                        Dim tmpAnchorDate As Date = Now.Date
                        Try
                            Dim anchorValue As Object = Me.getValueofCurrentRecord(actDateField)
                            Dim anchorDate As Date = CType(anchorValue, Date)
                            If anchorDate <> New Date Then
                                tmpAnchorDate = anchorDate.Date
                            End If
                        Catch
                            tmpAnchorDate = Now.Date
                        End Try
                        tmpDate = AddActivityOffset(tmpAnchorDate, actOffsetValue, actOffsetType)
                End Select

                ' A timeless activity starts and ends at midnight of the resolved day, and the
                ' duration is ignored.
                If actStartTime.Equals("TIMELESS", StringComparison.OrdinalIgnoreCase) Then
                    tmpTimeless = True
                    tmpStart = tmpDate.Date
                    tmpEnd = tmpDate.Date
                Else
                    Dim actualStartTime As Date
                    ' Unparsable text, such as "noonish", falls back to 09:00 rather than failing.
                    If Date.TryParse(actStartTime, actualStartTime) Then
                        tmpStart = tmpDate.Date.Add(actualStartTime.TimeOfDay)
                    Else
                        tmpStart = tmpDate.Date.AddHours(9)
                    End If
                    ' For example, a 14:30 start with 45 minutes gives an end of 15:15.
                    tmpEnd = tmpStart.AddMinutes(activityMinutes)
                End If

                ' Field values come from the bound record when there is one, otherwise from the
                ' first resolved contact. An empty merge result or an exception keeps the raw
                ' template, brackets included.
                Try
                    If EntityBindingSource IsNot Nothing AndAlso EntityBindingSource.Current IsNot Nothing Then
                        tmpRegardingResolved = MergeStringUsingBrackets(actRegarding, "[", "]", EntityBindingSource.Current)
                    Else
                        tmpRegardingResolved = MergeStringUsingBrackets(actRegarding, "[", "]", tmpContacts)
                    End If
                    If String.IsNullOrWhiteSpace(tmpRegardingResolved) Then
                        tmpRegardingResolved = actRegarding
                    End If
                Catch
                    tmpRegardingResolved = actRegarding
                End Try

            End If

            Dim tmpOutcome As String = String.Empty
            Dim tmpResult As String = String.Empty
            Dim resultColor As Color = Color.Black
            Dim tmpApptAlert As Boolean = False
            Dim tmpAlarmMinutes As Integer = 0
            ' If loading the XML rules or looking up the style throws, editStyle keeps its default
            ' value, and the activity is still created.
            Dim editStyle As Activities.EditStyle
            Dim actRules As GridEx.Rules = Nothing
            Try
                If Preferences IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(Preferences.xmlFileNameCalendarTypesEditForm) Then
                    actRules = Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)
                End If
                editStyle = Activities.GetEditStyle(actRules, actType.Name)
            Catch
            End Try
            ' The default is the calendar of the user who owns the "my record" contact. Any
            ' failure leaves agent as Nothing.
            Dim agent As Act.Framework.CalendarDelegates.CalendarDelegateGrantor = Nothing
            Try
                Dim me1 As Act.Framework.Contacts.Contact = HostFramework.Contacts.GetMyRecord()
                If me1 IsNot Nothing Then
                    agent = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(me1.ID)
                End If
            Catch
                agent = Nothing
            End Try

            ' A configured user overrides the default only when a user whose full name matches,
            ' ignoring case, is found. The first match wins. Without a match, or after an error,
            ' the default stays.
            Try
                Dim actUserName As String = NzString(Activity_User, String.Empty)
                If Me.Activity_UseUser AndAlso Not String.IsNullOrWhiteSpace(actUserName) Then
                    Dim userContacts = Gallanex.Common.Classes.Users.GetUsersAsContactList(HostFramework)
                    If userContacts IsNot Nothing Then
                        For Each userContact As Act.Framework.Contacts.Contact In userContacts
                            If userContact IsNot Nothing AndAlso String.Equals(userContact.FullName, actUserName, StringComparison.OrdinalIgnoreCase) Then
                                agent = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(userContact.ID)
                                Exit For
                            End If
                        Next
                    End If
                End If
            Catch
            End Try

            ' Creation stops here when neither the current user nor the configured user produced a
            ' calendar grantor.
            If agent Is Nothing Then
                System.Windows.Forms.MessageBox.Show("Could not determine the ACT calendar user for this activity.", "RunCode", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                Return
            End If

            ' Outcome, result, color, alarm and the two Nothing arguments are fixed. Only type,
            ' times, agent, contacts, regarding, edit style, edit flag and timeless come from the
            ' work above.
            Activities.NewActivity(HostApplication,
                                       HostFramework,
                                       Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.Add,
                                       actType,
                                       tmpStart,
                                       tmpEnd,
                                       agent,
                                       tmpContacts,
                                       tmpRegardingResolved,
                                       tmpOutcome,
                                       tmpResult,
                                       resultColor,
                                       tmpApptAlert,
                                       tmpAlarmMinutes,
                                       editStyle,
                                       Nothing,
                                       Nothing,
                                       tmpOpenForEdit,
                                       tmpTimeless)

        Catch ex As Exception
            ' Failures to load an assembly or find a file are shown in frmErrorVB, topmost and
            ' owned by the host when available. Any other error shows its full text in a message
            ' box.
            If ex.Message.StartsWith("Could not load file or assembly") OrElse ex.Message.StartsWith("Could not find file") Then
                Using tmpError As New Gallanex.Common.Utilities.frmErrorVB(ex, "Button_Click")
                tmpError.TopMost = True
                If HostApplication IsNot Nothing Then
                    tmpError.ShowDialog(HostApplication)
                Else
                    tmpError.ShowDialog()
                End If
                End Using
            Else
                System.Windows.Forms.MessageBox.Show(ex.ToString(), "RunCode", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            End If
        Finally
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

#End Region


#Region "Methods "
    ''' <summary>
    ''' Replaces each LeftBracket-name-RightBracket token with that field's value from CustomRecord:
    ''' the current record, or the first contact of a contact list. For example, "Call [Name]" reads
    ''' the field "Name" from position 6 with length 4. Any exception returns String.Empty.
    ''' </summary>
    Public Function MergeStringUsingBrackets(RawTextString As String, LeftBracket As String, RightBracket As String, CustomRecord As Object) As String
        Try

            ' A Nothing template returns empty. It is not merged, and it is not sent to the catch
            ' block.
            If RawTextString Is Nothing Then
                Return String.Empty
            End If
            ' The loop stops when no LeftBracket is left, or when no RightBracket follows it.
            ' An unmatched left bracket then stays in the text.
            Do Until RawTextString.IndexOf(LeftBracket) = -1
                Dim StartingBrackets As Integer = -1
                Dim EndingBrackets As Integer = -1
                StartingBrackets = RawTextString.IndexOf(LeftBracket)
                ' The search for the right bracket starts after the left one, so "]x[Name]"
                ' ignores the first "]".
                EndingBrackets = RawTextString.IndexOf(RightBracket, StartingBrackets + LeftBracket.Length)
                If StartingBrackets <> -1 And EndingBrackets <> -1 Then
                    ' The length subtracts RightBracket.Length where the left one's length would
                    ' fit, so the pair only extracts names correctly when both brackets have the
                    ' same length, as the "[" and "]" used here do.
                    Dim tmpFieldName As String = RawTextString.Substring(StartingBrackets + LeftBracket.Length, EndingBrackets - StartingBrackets - RightBracket.Length)
                    Dim tmpFieldValue As String = String.Empty
                    tmpFieldValue = getValueofCurrentRecord(tmpFieldName, CustomRecord).ToString
                    ' Replace removes every occurrence of the same token in one pass. A field
                    ' value containing LeftBracket is scanned again on the next loop turn.
                    RawTextString = RawTextString.Replace(LeftBracket & tmpFieldName & RightBracket, tmpFieldValue)
                Else
                    Exit Do
                End If
            Loop

            Return RawTextString

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeStringUsingBrackets")
        End Try
        Return String.Empty
    End Function

#End Region

    ''' <summary>
    ''' The field is found through the custom entity named by EntityName and read from
    ''' EntityBindingSource.Current; given a contact list, it is the contact field read from the
    ''' list's first contact. When no descriptor is found or an error occurs, it returns
    ''' String.Empty rather than Nothing.
    ''' </summary>
    Private Function getValueofCurrentRecord(ByVal fldName As String, Optional ByVal CustomRecord As Object = Nothing) As Object
        Try
            ' Only the first contact of a list is read. An empty list throws, and the catch block
            ' returns String.Empty.
            If TypeOf CustomRecord Is ContactList Then
                Return Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(fldName, HostFramework).GetValue(CType(CustomRecord, ContactList)(0))
            End If
            ' When CustomRecord is not a contact list, it is ignored, and the value is read from
            ' EntityBindingSource.Current.
            Dim tmpEntityDescriptor As Object = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName)
            If tmpEntityDescriptor IsNot Nothing Then
                Dim tmpFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(fldName, HostFramework.CustomEntities.GetSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)(tmpEntityDescriptor))
                Return tmpFieldDescriptor.GetValue(EntityBindingSource.Current)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "getValueofCurrentRecord")
        End Try
        ' The same empty result comes back when no entity descriptor exists, which makes a date
        ' conversion of the result in the click handler fail and fall back to today.
        Return String.Empty
    End Function

End Class
End Namespace
