' Declares the activity controls, each a small subclass of a shared control type whose constructor
' calls the base constructor and then assigns fixed values: caption text, the field or column
' strings it is tied to, table types and the rounded silver border look. Since each base
' constructor runs first, these assignments replace whatever defaults it set. Only Alarm adds
' behaviour: it builds a pick list of lead times in minutes and, whenever the lookup text changes,
' writes the chosen lead time and an alarmed flag onto Activity, or onto ActivityTemplate when
' Activity is Nothing. The classes share no state with one another.
Namespace ActivityControls

#Region "CheckBox Controls"

    ''' <summary>
    ''' Checkbox tied to the activity field named by ACTField; the caption in Text is a separate
    ''' string, so changing one does not change the other.
    ''' </summary>
    Public Class isPrivate
        Inherits CustomControls.CheckBoxGallanex


        Sub New()
            MyBase.New()

            Me.Text = "Activity Private"

            ' ACTField uses different casing from the caption, so renaming the caption leaves this
            ' field string unchanged.
            ACTField = "ACTIVITY Private"

        End Sub
    End Class

    Public Class isCleared
        Inherits CustomControls.CheckBoxGallanex


        Sub New()
            MyBase.New()

            Me.Text = "Activity Cleared"

            ACTField = "ACTIVITY Cleared"


        End Sub
    End Class


#End Region

#Region "Color Controls"

    Public Class BannerColor
        Inherits CustomControls.ColorButtonGallanex
        Sub New()
            MyBase.New()

            Me.Text = "Activity BannerColor"

            ACTField = "ACTIVITY BannerColor"

        End Sub
    End Class
#End Region

#Region "DateTime Controls"

    ''' <summary>
    ''' Unlike the checkbox controls, this calendar combo also sets EntityName to the extended
    ''' activity table name.
    ''' </summary>
    Public Class OriginalTime
        Inherits CustomControls.CalendarComboGallanex

        Sub New()
            MyBase.New()

            Text = "Activity OriginalTime"
            ACTField = "ACTIVITY OriginalTime"
            EntityName = IENUMS.TOOLKIT_TABLES_EXTENDED.TOOLKITEXTENDED_ACTV.ToString

        End Sub
    End Class
#End Region

#Region "Nested Controls"

    Public Class Attachments
        Inherits BaseControlActivityAttachment

        Sub New()
            MyBase.New()

            Text = "Activity Attachment"

        End Sub

    End Class
    Public Class Details
        Inherits usrRTFEditor


        ''' <summary>
        ''' The size of 344 by 226 is fixed here, so a form that places this control gets this
        ''' default unless it resizes it.
        ''' </summary>
        Sub New()
            MyBase.New()
            Me.Width = 344
            Me.Height = 226
            Text = "Activity Details"
            ACTField = "Activity Details"
            ' ColumnName is "Details" while ACTField is "Activity Details"; the two strings are
            ' set on their own and are not derived from each other.
            ColumnName = "Details"
            ' TableTypeParent is NONE because this control reads the activity table directly; the
            ' related-record controls further down set a parent table instead.
            TableTypeParent = ACTTableName.NONE
            TableType = ACTTableName.TBL_ACTIVITY
            ImpactBorderStyle = CustomControls.ImpactBorderStyle.Rounded
            BorderColor = Color.Silver
            RunDesignerWizard = False
            Border = BorderStyle.None
        End Sub
    End Class

    ''' <summary>
    ''' The BaseControl subclasses from here to Priority all follow one pattern and differ only in
    ''' Text and ColumnName: label hidden, designer wizard off, activity table with no parent.
    ''' </summary>
    Public Class Type
        Inherits CustomControls.BaseControl

        Sub New()
            MyBase.New()

            Text = "Activity Type"
            ColumnName = "ACTIVITY Type"
            RunDesignerWizard = False
            EntityName = IENUMS.TOOLKIT_TABLES_EXTENDED.TOOLKITEXTENDED_ACTV.ToString
            TableType = ACTData.ACTTableName.TBL_ACTIVITY
            TableTypeParent = ACTTableName.NONE
            ShowLabel = False
            ImpactBorderStyle = CustomControls.ImpactBorderStyle.Rounded
            BorderColor = Color.Silver


        End Sub
    End Class


    Public Class Regarding
        Inherits CustomControls.BaseControl

        Sub New()
            MyBase.New()

            Text = "ACTIVITY Regarding"
            ColumnName = "ACTIVITY Regarding"
            RunDesignerWizard = False
            EntityName = IENUMS.TOOLKIT_TABLES_EXTENDED.TOOLKITEXTENDED_ACTV.ToString
            TableType = ACTData.ACTTableName.TBL_ACTIVITY
            TableTypeParent = ACTTableName.NONE
            ShowLabel = False
            ImpactBorderStyle = CustomControls.ImpactBorderStyle.Rounded
            BorderColor = Color.Silver


        End Sub
    End Class
    Public Class Location
        Inherits CustomControls.BaseControl

        Sub New()
            MyBase.New()

            Text = "ACTIVITY Location"
            ColumnName = "ACTIVITY Location"
            RunDesignerWizard = False
            EntityName = IENUMS.TOOLKIT_TABLES_EXTENDED.TOOLKITEXTENDED_ACTV.ToString
            TableType = ACTData.ACTTableName.TBL_ACTIVITY
            TableTypeParent = ACTTableName.NONE
            ShowLabel = False
            ImpactBorderStyle = CustomControls.ImpactBorderStyle.Rounded
            BorderColor = Color.Silver


        End Sub
    End Class

    ''' <summary>
    ''' A range control given three field strings: one for the combined occur time and one each for
    ''' the start and end times.
    ''' </summary>
    Public Class Dates
        Inherits CustomControls.DateTimePickerRange

        Sub New()
            MyBase.New()

            Text = "ACTIVITY OccurTime"
            ACTField = "ACTIVITY OccurTime"
            ACTFieldStart = "ACTIVITY StartTime"
            ACTFieldEnd = "ACTIVITY EndTime"
            Me.Size = New System.Drawing.Size(340, 90)
        End Sub
    End Class

    Public Class RecurrencePattern
        Inherits usrAppointmentRecurrencePattern

        Sub New()
            MyBase.New()

            Text = "Activity RecurrencePattern"
            ACTField = "ACTIVITY Recurrence Pattern"
            Me.Size = New System.Drawing.Size(330, 240)
        End Sub
    End Class

    Public Class AllDayBanner
        Inherits CustomControls.CheckBoxGallanex

        Sub New()
            MyBase.New()

            Text = "Activity AllDayBanner"
            ACTField = "ACTIVITY UseAllDayBanner"

            Size = New System.Drawing.Size(100, 32)
        End Sub
    End Class

    Public Class sendInvitation
        Inherits CustomControls.CheckBoxGallanex

        Sub New()
            MyBase.New()

            Text = "Send email invitation"
            ACTField = "ACTIVITY SendEmailInvitation"

            Size = New System.Drawing.Size(100, 32)
        End Sub
    End Class

    Public Class ScheduledFor
        Inherits CustomControls.BaseControl

        Sub New()
            MyBase.New()

            Text = "Activity ScheduledFor"
            ColumnName = "ACTIVITY ScheduledFor"
            RunDesignerWizard = False
            EntityName = IENUMS.TOOLKIT_TABLES_EXTENDED.TOOLKITEXTENDED_ACTV.ToString
            TableType = ACTData.ACTTableName.TBL_ACTIVITY
            TableTypeParent = ACTTableName.NONE
            ShowLabel = False
            ImpactBorderStyle = CustomControls.ImpactBorderStyle.Rounded
            BorderColor = Color.Silver

        End Sub
    End Class

    Public Class ScheduledWith
        Inherits CustomControls.BaseControl

        Sub New()
            MyBase.New()

            Text = "Activity ScheduledWith"
            ColumnName = "ACTIVITY ScheduledWith"
            RunDesignerWizard = False
            EntityName = IENUMS.TOOLKIT_TABLES_EXTENDED.TOOLKITEXTENDED_ACTV.ToString
            TableType = ACTData.ACTTableName.TBL_ACTIVITY
            TableTypeParent = ACTTableName.NONE
            ShowLabel = False
            ImpactBorderStyle = CustomControls.ImpactBorderStyle.Rounded
            BorderColor = Color.Silver

        End Sub
    End Class
    Public Class Priority
        Inherits CustomControls.BaseControl

        Sub New()
            MyBase.New()

            Text = "Activity Priority"
            ColumnName = "ACTIVITY Priority"
            RunDesignerWizard = False
            EntityName = IENUMS.TOOLKIT_TABLES_EXTENDED.TOOLKITEXTENDED_ACTV.ToString
            TableType = ACTData.ACTTableName.TBL_ACTIVITY
            TableTypeParent = ACTTableName.NONE
            ShowLabel = False
            ImpactBorderStyle = CustomControls.ImpactBorderStyle.Rounded
            BorderColor = Color.Silver

        End Sub
    End Class

    ''' <summary>
    ''' The selected value is a count of minutes stored in the LeadMinutes column, and -1 marks no
    ''' alarm.
    ''' </summary>
    Public Class Alarm
        Inherits CustomControls.BaseControl

        Sub New()
            MyBase.New()

            Text = "Activity Alarm"
            ColumnName = "ACTIVITY LeadMinutes"
            RunDesignerWizard = False
            EntityName = IENUMS.TOOLKIT_TABLES_EXTENDED.TOOLKITEXTENDED_ACTV.ToString
            TableType = ACTData.ACTTableName.TBL_ACTIVITY
            TableTypeParent = ACTTableName.NONE
            ShowLabel = False
            ImpactBorderStyle = CustomControls.ImpactBorderStyle.Rounded
            BorderColor = Color.Silver

            ' The pick list has a Display column for the text shown and an Int32 Value column for
            ' the minutes.
            Dim Alarms As New DataTable("ActityTypes")
            Alarms.Columns.Add("Display", System.Type.GetType("System.String"))
            Alarms.Columns.Add("Value", System.Type.GetType("System.Int32"))

            ' -1 is the no-alarm value; me_TxtChanged turns it into IsAlarmed False.
            Alarms.Rows.Add(New Object() {"No Alarm", -1})
            Alarms.Rows.Add(New Object() {"5 minutes", 5})
            Alarms.Rows.Add(New Object() {"10 minutes", 10})
            Alarms.Rows.Add(New Object() {"15 minutes", 15})
            Alarms.Rows.Add(New Object() {"30 minutes", 30})
            Alarms.Rows.Add(New Object() {"1 hour", 60})
            ' Day lengths are given in minutes, so 1 day is 60*24 = 1440, 5 days is 7200, 7 days
            ' is 10080 and 30 days is 43200.
            Alarms.Rows.Add(New Object() {"1 day", 60 * 24})
            Alarms.Rows.Add(New Object() {"5 days", 60 * 24 * 5})
            Alarms.Rows.Add(New Object() {"7 days", 60 * 24 * 7})
            Alarms.Rows.Add(New Object() {"30 days", 60 * 24 * 30})
            ' The table is assigned first and hasPickList is set to True after it, so the control
            ' is marked as having a pick list only once its rows exist.
            CustomPickListDT = Alarms
            hasPickList = True

            ' The initial value is set before AddHandler runs, so this assignment does not call
            ' me_TxtChanged and writes nothing to Activity or ActivityTemplate.
            LookUpEdit1.EditValue = -1

            AddHandler LookUpEdit1.TextChanged, AddressOf me_TxtChanged

        End Sub

        ''' <summary>
        ''' Reads the lookup's current value and writes it to Activity, or to ActivityTemplate when
        ''' Activity is Nothing. Choosing "1 hour" gives LeadMinutes 60 and IsAlarmed True, and
        ''' choosing "No Alarm" gives -1 and IsAlarmed False.
        ''' </summary>
        Private Sub me_TxtChanged(sender As Object, e As EventArgs)
            Try
                ' A cleared lookup has no value and is taken as No Alarm (-1).
                Dim leadMinutes As Integer = -1
                ' CType turns the Int32 from the Value column into Integer; a value that cannot be
                ' converted throws here, before anything is written to either target.
                If LookUpEdit1.EditValue IsNot Nothing AndAlso Not IsDBNull(LookUpEdit1.EditValue) Then leadMinutes = CType(LookUpEdit1.EditValue, Integer)
                If Activity Is Nothing Then
                    ActivityTemplate.LeadMinutes = leadMinutes
                    ' IsAlarmed is True for any lead time other than -1, so every row of the pick
                    ' list except "No Alarm" turns the alarm on.
                    ActivityTemplate.IsAlarmed = IIf(ActivityTemplate.LeadMinutes = -1, False, True)
                Else
                    Activity.LeadMinutes = leadMinutes
                    Activity.IsAlarmed = IIf(Activity.LeadMinutes = -1, False, True)
                End If

            Catch ex As Exception
                ' Errors are logged under this tag and not rethrown, so a failed change leaves the
                ' earlier lead time and alarm flag in place.
                Gallanex.Common.Utilities.LogError.Write(ex, "Alarm:me_TxtChanged")
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' ACTField and ACTTable are both set to the same "ACTIVITY Users" string.
    ''' </summary>
    Public Class InvitaionList
        Inherits CustomControls.ACTUsersInvitationList

        Sub New()
            MyBase.New()

            Text = "Activity - Invitations"
            ACTField = "ACTIVITY Users"
            ACTTable = "ACTIVITY Users"


        End Sub
    End Class
    ''' <summary>
    ''' Ties the activity to related contacts: the activity table is TableType, the contact table is
    ''' the parent, and FULLNAME is the column used.
    ''' </summary>
    Public Class ActivityContacts
        Inherits CustomControls.BaseControlParentContact

        Sub New()
            MyBase.New()

            Text = "Activity - Contacts"
            ColumnName = "FULLNAME"
            RunDesignerWizard = False
            EntityName = "Contact"
            TableType = ACTTableName.TBL_ACTIVITY
            TableTypeParent = ACTTableName.TBL_CONTACT
            ShowLabel = False
            ImpactBorderStyle = CustomControls.ImpactBorderStyle.Rounded
            BorderColor = Color.Silver

        End Sub
    End Class

    ''' <summary>
    ''' The ActivityContacts constructor runs first, then this one replaces its Text and ColumnName
    ''' with empty strings; the other assignments repeat the parent's values unchanged.
    ''' </summary>
    Public Class ActivityContactField
        Inherits ActivityContacts

        Sub New()
            MyBase.New()

            Text = ""
            ColumnName = ""
            RunDesignerWizard = False
            EntityName = "Contact"
            TableType = ACTTableName.TBL_ACTIVITY
            TableTypeParent = ACTTableName.TBL_CONTACT
            ShowLabel = False
            ImpactBorderStyle = CustomControls.ImpactBorderStyle.Rounded
            BorderColor = Color.Silver

        End Sub
    End Class

    ''' <summary>
    ''' Same pattern as ActivityContacts, with the company table as parent and the Company column.
    ''' </summary>
    Public Class ActivityCompanies
        Inherits CustomControls.BaseControlParentCompany

        Sub New()
            MyBase.New()

            Text = "Activity - Companies"
            ColumnName = "Company"
            RunDesignerWizard = False
            EntityName = "Company"
            TableType = ACTTableName.TBL_ACTIVITY
            TableTypeParent = ACTTableName.TBL_COMPANY
            ShowLabel = False
            ImpactBorderStyle = CustomControls.ImpactBorderStyle.Rounded
            BorderColor = Color.Silver

        End Sub
    End Class

    ''' <summary>
    ''' Same pattern again, with the group table as parent and the "Group Name" column.
    ''' </summary>
    Public Class ActivityGroups
        Inherits CustomControls.BaseControlParentGroup

        Sub New()
            MyBase.New()

            Text = "Activity - Groups"
            ColumnName = "Group Name"
            RunDesignerWizard = False
            EntityName = "Group"
            TableType = ACTTableName.TBL_ACTIVITY
            TableTypeParent = ACTTableName.TBL_GROUP
            ShowLabel = False
            ImpactBorderStyle = CustomControls.ImpactBorderStyle.Rounded
            BorderColor = Color.Silver

        End Sub
    End Class

    ''' <summary>
    ''' Same pattern again, with the opportunity table as parent and the "Opportunity Name" column.
    ''' </summary>
    Public Class ActivityOpportunities
        Inherits CustomControls.BaseControlParentOpportunity

        Sub New()
            MyBase.New()

            Text = "Activity - Opportunities"
            ColumnName = "Opportunity Name"
            RunDesignerWizard = False
            EntityName = "Opportunity"
            TableType = ACTTableName.TBL_ACTIVITY
            TableTypeParent = ACTTableName.TBL_OPPORTUNITY
            ShowLabel = False
            ImpactBorderStyle = CustomControls.ImpactBorderStyle.Rounded
            BorderColor = Color.Silver

        End Sub
    End Class

#End Region

End Namespace
