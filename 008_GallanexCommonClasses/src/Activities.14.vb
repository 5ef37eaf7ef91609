' Reads activity field values from the host framework as display text, maps loosely formatted
' field names to activity field descriptors, and lays out a default set of activity columns in a
' Janus grid. GetTableValue resolves the field through GetFieldDescriptor, picks a conversion by
' the field's data type, and falls back to a caller-supplied default whenever no text results.
' GetActivityFieldDescriptorByANY chains the display-name, data-member and localized lookups, and
' the localized lookup itself ends in the display-name lookup, so all of them scan the same
' descriptor array from GetFieldDescriptors. Contact lookup checks an activity's own contact list
' before asking GetCurrentContact. Lookups rethrow their errors, while GetTableValue reports any
' failure as ACTFieldNotFound.
Imports Gallanex.Common.Entities.Contacts
Imports Gallanex.Common.Entities.Activities
Imports Gallanex.Common.Classes.ExceptionCustom
Imports Gallanex.Common.Data
Imports Act.Framework
Imports Act.UI
Imports Act.UI.Core
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Shared.Collections
Imports Act.Framework.ComponentModel
Imports Act.Framework.Database
Imports Act.Shared.Security
Imports DevExpress.XtraGrid
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Toolkit
Imports System.Drawing.Printing
Imports System.AppDomain
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraRichEdit
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports System.Web


Partial Public Class Activities

#Region "Miscellaneous Functions"
    ''' <summary>
    ''' Returns the field's value on CurrentActivity as text. Each per-type conversion runs in its
    ''' own Try with an empty Catch, so a value that fails to convert leaves sTableValue empty and
    ''' the result becomes sEmptyReturnStringValue instead of an error. FieldName goes straight to
    ''' GetFieldDescriptor and passes through none of the looser lookups in
    ''' GetActivityFieldDescriptorByANY.
    ''' </summary>
    Public Shared Function GetTableValue(ByVal HostFramework As ActFramework, ByVal FieldName As String, ByVal CurrentActivity As Activity, ByVal sEmptyReturnStringValue As String) As String
        Try
            Dim sTableValue As String = String.Empty
            Dim Field As ActivityFieldDescriptor
            'DIRTY CODING HACK...WHY?
            'For some reason when you call this function and it throws the ACTFieldNotFound exception the DESIGNER stops working in the subreport
            'treeview.  It simply doesn't populate the TABLES ie AccountRisk Assessment loses the cool icon and there are no fields under it.
            'Catch and rethrow here so that it doesn't cause designer problems. leave this here!
            Try
                Field = HostFramework.Activities.GetFieldDescriptor(FieldName)
            Catch Ex As Exception
                ' Any lookup failure, whatever its type, is reported as ACTFieldNotFound for
                ' TBL_Activity, the same result as the check below for a descriptor that comes
                ' back as Nothing.
                Throw New ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Activity")
            End Try
            If Field Is Nothing Then Throw New ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Activity")

            Dim strTempValue As String = Nothing
            Dim dTempValue As New DateTime
            Dim iTempValue As Integer = Nothing
            Dim bTempValue As Boolean = Nothing

            ' Dispatch on the framework's stored type. The date cases compare against Nothing,
            ' which for a DateTime means DateTime.MinValue, so an unset date prints as empty.
            ' DateTime and Date both use the long date format, which drops the time of day.
            Select Case Field.ACTFieldType
                Case FieldDataType.DateTime
                    Try
                        dTempValue = CType(Field.GetValue(CurrentActivity), DateTime)
                        If dTempValue = Nothing Then
                            sTableValue = ""
                        Else
                            sTableValue = dTempValue.ToLongDateString
                        End If
                    Catch ex As Exception
                    End Try

                Case FieldDataType.Date
                    Try
                        dTempValue = CType(Field.GetValue(CurrentActivity), DateTime)
                        If dTempValue = Nothing Then
                            sTableValue = ""
                        Else
                            sTableValue = dTempValue.ToLongDateString
                        End If

                    Catch ex As Exception
                    End Try

                Case FieldDataType.UtcDateTime
                    Try
                        dTempValue = CType(Field.GetValue(CurrentActivity), DateTime)
                        If dTempValue = Nothing Then
                            sTableValue = ""
                        Else
                            ' Unlike the other date cases, the value is shifted with
                            ' ToUniversalTime, which treats a value of unspecified kind as local
                            ' time, before being turned into text.
                            sTableValue = dTempValue.ToUniversalTime
                        End If

                    Catch ex As Exception
                    End Try

                Case FieldDataType.Time
                    Try
                        dTempValue = CType(Field.GetValue(CurrentActivity), DateTime)
                        If dTempValue = Nothing Then
                            sTableValue = ""
                        Else
                            ' Time fields keep only the time of day, in the current culture's long
                            ' time format.
                            sTableValue = dTempValue.ToLongTimeString
                        End If

                    Catch ex As Exception
                    End Try

                ' File-backed and plain string types share one path. The raw value is cast to
                ' String, and both Nothing and an empty string count as no value, because
                ' comparing a String to Nothing in Visual Basic is true for both.
                Case FieldDataType.DBFile,
                FieldDataType.String,
                FieldDataType.TextFile,
                FieldDataType.XmlFile
                    Try
                        strTempValue = CType(Field.GetValue(CurrentActivity), String)
                        If strTempValue = Nothing Then
                            sTableValue = ""
                        Else
                            sTableValue = strTempValue
                        End If
                    Catch ex As Exception
                    End Try

                Case FieldDataType.Image
                    Try
                        strTempValue = CType(Field.GetValue(CurrentActivity), String)
                        If strTempValue = Nothing Then
                            sTableValue = ""
                        Else
                            sTableValue = strTempValue
                        End If
                    Catch ex As Exception
                    End Try

                Case FieldDataType.Memo
                    Try
                        strTempValue = CType(Field.GetValue(CurrentActivity), String)
                        If strTempValue = Nothing Then
                            sTableValue = ""
                        Else
                            sTableValue = strTempValue
                        End If
                    Catch ex As Exception
                    End Try

                Case FieldDataType.Int32
                    Try
                        iTempValue = CType(Field.GetValue(CurrentActivity), Integer)
                        ' For an Integer, Nothing means 0, so a zero value prints as empty and
                        ' then takes the caller's default. For example, 0 gives
                        ' sEmptyReturnStringValue, while 7 gives "7".
                        If iTempValue = Nothing Then
                            sTableValue = ""
                        Else
                            sTableValue = iTempValue.ToString
                        End If

                    Catch ex As Exception

                    End Try
                Case FieldDataType.Currency

                    Try
                        ' CDec turns Nothing into 0. A DBNull or unparsable value throws here, is
                        ' swallowed, and leaves the default.
                        Dim decValue As Decimal = CDec(Field.GetValue(CurrentActivity))
                        If decValue = 0 Then
                            sTableValue = ""
                        Else
                            ' Zero prints as empty. Other amounts use the current culture's
                            ' currency format, so 1234.5 becomes "$1,234.50" under en-US.
                            sTableValue = decValue.ToString("c")
                        End If

                    Catch ex As Exception

                    End Try

                Case FieldDataType.Decimal
                    Try
                        Dim decValue As Decimal = CDec(Field.GetValue(CurrentActivity))
                        If decValue = 0 Then
                            sTableValue = ""
                        Else
                            sTableValue = decValue.ToString()
                        End If

                    Catch ex As Exception

                    End Try

                ' Decimal and Double follow the same zero rule as Currency but with general
                ' formatting, so 2.5 becomes "2.5" under en-US and 0 takes the default.
                Case FieldDataType.Double
                    Try
                        Dim dblValue As Double = CDbl(Field.GetValue(CurrentActivity))
                        If dblValue = 0 Then
                            sTableValue = ""
                        Else
                            sTableValue = dblValue.ToString()
                        End If

                    Catch ex As Exception

                    End Try

                ' HTML file fields produce no text in this method and resolve to
                ' sEmptyReturnStringValue.
                Case FieldDataType.HtmlFile

                ' Entity-type and cross-module values use the same String cast as the text types.
                ' A value the cast cannot convert throws inside this Try and falls back to the
                ' default.
                Case FieldDataType.EntityType
                    Try
                        strTempValue = CType(Field.GetValue(CurrentActivity), String)
                        If strTempValue = Nothing Then
                            sTableValue = ""
                        Else
                            sTableValue = strTempValue
                        End If
                    Catch ex As Exception
                    End Try

                Case FieldDataType.CrossModule
                    Try
                        strTempValue = CType(Field.GetValue(CurrentActivity), String)
                        If strTempValue = Nothing Then
                            sTableValue = ""
                        Else
                            sTableValue = strTempValue
                        End If
                    Catch ex As Exception
                    End Try
                Case FieldDataType.Boolean
                    Try
                        bTempValue = CType(Field.GetValue(CurrentActivity), Boolean)
                        ' A Boolean Nothing is False, so a false value yields "False" from the
                        ' first branch and a true value yields "True". This field therefore takes
                        ' the caller's default only if the cast throws.
                        If bTempValue = Nothing Then
                            sTableValue = "False"
                        Else
                            sTableValue = bTempValue.ToString
                        End If
                    Catch ex As Exception
                    End Try
                ' Any other type leaves sTableValue empty and so returns the default.
                Case Else
                    Try

                    Catch ex As Exception

                    End Try
            End Select

            ' First fallback: an empty result takes the caller's default, which then goes through
            ' the RTF check below as well. sEmptyReturnStringValue must not be Nothing when the
            ' field yields no text, because the Length check below would then throw and surface as
            ' ACTFieldNotFound.
            If sTableValue = String.Empty Then
                sTableValue = sEmptyReturnStringValue
            End If


            ' Five is the length of the "{\rtf" marker, so shorter strings cannot be rich text and
            ' skip the check. StartsWith here is case-sensitive.
            If sTableValue.Length >= 5 Then
                If sTableValue.StartsWith("{\rtf") Then
                    Using rtb As New System.Windows.Forms.RichTextBox
                        ' Loading the markup into a temporary RichTextBox and reading Text strips
                        ' the formatting codes, so a memo saved as RTF prints as its plain words.
                        ' The Using block disposes the control right after. Markup the control
                        ' rejects throws and is reported as ACTFieldNotFound by the outer handler.
                        rtb.Rtf = sTableValue
                        sTableValue = rtb.Text
                    End Using
                Else
                    sTableValue = sTableValue
                End If
            End If

            ' Second fallback: RTF that holds no visible text converts to an empty string, so the
            ' default is applied again.
            If sTableValue = String.Empty Then
                sTableValue = sEmptyReturnStringValue
            End If
            Return sTableValue

        Catch ex As Exception
            ' Every failure after the lookup, including a Nothing default or rejected RTF, is
            ' reported the same way as a missing field.
            Throw New ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Activity")
        End Try
    End Function

    ''' <summary>
    ''' Tries increasingly loose readings of a report data member until one resolves, and the first
    ''' match wins. Each step works on the original Datamember, not on the previous step's result.
    ''' For example, "ACTIVITY IS_CLEARED" fails as a display name and as a field name, then the
    ''' localized step maps it to the "Cleared" display name. Returns Nothing if every step fails.
    ''' </summary>
    Public Shared Function GetActivityFieldDescriptorByANY(ByVal HostFramework As ActFramework, ByVal Datamember As String) As ActivityFieldDescriptor
        Try
            Dim Field As ActivityFieldDescriptor = GetActivityFieldDescriptorByDisplayName(HostFramework, Datamember)
            If Field Is Nothing Then Field = GetActivityFieldDescriptorByDataMember(HostFramework, Datamember)
            If Field Is Nothing Then Field = GetActivityFieldDescriptorLocalized(HostFramework, Datamember)
            ' Replace is case-sensitive, so only upper-case occurrences of "ACTIVITY " are
            ' removed; "Activity Regarding" passes through unchanged.
            If Field Is Nothing Then Field = GetActivityFieldDescriptorByDataMember(HostFramework, Datamember.Replace("ACTIVITY ", ""))
            If Field Is Nothing Then Field = GetActivityFieldDescriptorByDataMember(HostFramework, Datamember.Replace("TBL_ACTIVITY ", ""))
            ' These two steps turn the prefix into a flag-style name: "ACTIVITY PRIVATE" becomes
            ' "ISPRIVATE" and then "IS_PRIVATE", and each is tried as a field name.
            If Field Is Nothing Then Field = GetActivityFieldDescriptorByDataMember(HostFramework, Datamember.Replace("ACTIVITY ", "IS"))
            If Field Is Nothing Then Field = GetActivityFieldDescriptorByDataMember(HostFramework, Datamember.Replace("ACTIVITY ", "IS_"))
            Return Field
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function

    ''' <summary>
    ''' Maps a fixed set of data members to the display names used for them, then delegates to the
    ''' display-name lookup, which matches case-insensitively. Any other value has "ACTIVITY "
    ''' removed and is looked up by display name as it stands.
    ''' </summary>
    Public Shared Function GetActivityFieldDescriptorLocalized(ByVal HostFramework As ActFramework, ByVal Datamember As String) As ActivityFieldDescriptor
        Try
            ' Upper-casing first lets the Case labels match whatever case the caller used. It also
            ' makes the Replace in Case Else find the prefix.
            Datamember = Datamember.ToUpper

            Select Case Datamember
                Case "ACTIVITY CREATE_DATE"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Create Date")
                Case "ACTIVITY IS_CLEARED"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Cleared")
                Case "ACTIVITY EDIT_DATE"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "EDIT DATE")
                Case "ACTIVITY END_DATE_TIME"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Occur End Time")
                Case "ACTIVITY START_DATE_TIME"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Date")
                Case "ACTIVITY IS_PRIVATE"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Private")
                Case "ACTIVITY ORGANIZER"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Scheduled For")
                Case "ACTIVITY RECORD_CREATOR"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Scheduled By")
                Case "ACTIVITY ACTIVITY_TYPE"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Type")
                Case "ACTIVITY ACTIVITY_TYPE"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "Type")
                Case "ACTIVITY ALARMED"
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, "IS ALARMED")
                Case Else
                    Return GetActivityFieldDescriptorByDisplayName(HostFramework, Datamember.Replace("ACTIVITY ", ""))

            End Select

        Catch Ex As Exception
            Throw Ex
        End Try
    End Function

    ''' <summary>
    ''' Linear scan of every activity field descriptor. The comparison upper-cases both sides, so
    ''' "create date" and "Create Date" match. The first descriptor with a matching display name is
    ''' returned, or Nothing when none matches.
    ''' </summary>
    Public Shared Function GetActivityFieldDescriptorByDisplayName(ByVal HostFramework As ActFramework, ByVal sDisplayName As String) As ActivityFieldDescriptor

        Try
            Dim Field As ActivityFieldDescriptor
            Dim fields() As DBFieldDescriptor = HostFramework.Activities.GetFieldDescriptors
            Dim i As Integer
            For i = 0 To fields.Length - 1
                Field = fields(i)
                ' Descriptors without a display name are skipped rather than compared.
                If Not Field.DisplayName Is Nothing Then
                    ' here we compare whether DisplayName is the same as 
                    ' the current field or not and if same return else will
                    ' return nothing by default

                    If sDisplayName.ToUpper = Field.DisplayName.ToUpper Then Return Field

                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same scan as the display-name lookup but against the descriptor's Name. It is again
    ''' case-insensitive and the first match wins, so "regarding" finds a field named "Regarding".
    ''' </summary>
    Public Shared Function GetActivityFieldDescriptorByDataMember(ByVal HostFramework As ActFramework, ByVal sDatamember As String) As ActivityFieldDescriptor

        Try

            Dim Field As ActivityFieldDescriptor
            Dim fields() As DBFieldDescriptor = HostFramework.Activities.GetFieldDescriptors
            Dim i As Integer
            For i = 0 To fields.Length - 1
                Field = fields(i)
                If Not Field.Name Is Nothing Then
                    If sDatamember.ToUpper = Field.Name.ToUpper Then Return Field
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Looks for the contact among those already attached to the activity by comparing
    ''' CurrentIDString with each contact's ID as text, an exact and case-sensitive string match.
    ''' Only when none matches does it fall back to GetCurrentContact, passing HostApplication
    ''' through and False as the last argument.
    ''' </summary>
    Public Shared Function GetContactFromActivitesContactList(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal CurrentIDString As String, ByVal cAppointmentContactList As ContactList) As Contact

        Try
            For Each cContact As Contact In cAppointmentContactList
                If CurrentIDString = cContact.ID.ToString Then
                    Return cContact
                End If
            Next

            Return GetCurrentContact(HostApplication, HostFramework, CurrentIDString, False)

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Creates the eleven default activity columns, calling GridExColumnCreate with the visibility
    ''' flag each time, and adjusts width, alignment or column type only when lVisible is True. Each
    ''' adjustment looks the column up under "ACTIVITY " plus the field name, so it takes effect
    ''' only when a column exists under that key; otherwise the Nothing check skips it.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)

        Try
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Boolean, "ACTIVITY", "IsCleared", "IsCleared", "Cleared", lVisible)

            ' "Is Nothing = False" reads as "the lookup found a column"; it keeps the Width
            ' assignment from running on Nothing.
            If GridEx.RootTable.Columns("ACTIVITY IsCleared") Is Nothing = False And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY IsCleared").Width = 55
            End If

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "ACTIVITY", "TypeName", "TypeName", "Type", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY TypeName") Is Nothing = False And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY TypeName").Width = 90
            End If

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Date, "ACTIVITY", "Date", "Date", "Date", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY Date") Is Nothing = False And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY Date").Width = 80
            End If

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Time, "ACTIVITY", "Time", "Time", "Time", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY Time") Is Nothing = False And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY Time").Width = 80
                ' Time is right-aligned (Far) and Priority is centred; no other column's alignment
                ' is changed here.
                GridEx.RootTable.Columns("ACTIVITY Time").TextAlignment = TextAlignment.Far
            End If

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "ACTIVITY", "PriorityName", "PriorityName", "Priority", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY PriorityName") Is Nothing = False And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY PriorityName").Width = 80
                GridEx.RootTable.Columns("ACTIVITY PriorityName").TextAlignment = TextAlignment.Center
            End If

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "ACTIVITY", "ScheduledWith", "ScheduledWith", "ScheduledWith", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY ScheduledWith") Is Nothing = False And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY ScheduledWith").Width = 150
                ' ScheduledWith is shown as a button cell, the only column given a different
                ' column type here.
                GridEx.RootTable.Columns("ACTIVITY ScheduledWith").ColumnType = ColumnType.Button
            End If

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "ACTIVITY", "Regarding", "Regarding", "Regarding", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY Regarding") Is Nothing = False And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY Regarding").Width = 315
            End If

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "ACTIVITY", "Location", "Location", "Location", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY Location") Is Nothing = False And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY Location").Width = 125
            End If

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "ACTIVITY", "Details", "Details", "Details", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY Details") Is Nothing = False And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY Details").Width = 125
            End If

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "ACTIVITY", "Duration", "Duration", "Duration", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY Duration") Is Nothing = False And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY Duration").Width = 125
            End If

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "ACTIVITY", "AssociatedWith", "AssociatedWith", "AssociatedWith", lVisible)
            If GridEx.RootTable.Columns("ACTIVITY AssociatedWith") Is Nothing = False And lVisible = True Then
                GridEx.RootTable.Columns("ACTIVITY AssociatedWith").Width = 150
            End If

        Catch ex As Exception
            ' A failure while creating or configuring any column stops the layout and is rethrown
            ' to the caller, and columns added before it stay in the grid.
            Throw ex
        End Try
    End Sub
#End Region


End Class
