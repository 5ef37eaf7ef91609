' Fills DataRow objects that back Janus GridEX grids with values read from Act! activity
' templates, activity contacts and activities. The template method builds a "Scheduled With"
' string and can append contact field values to root-table columns before it copies a fixed set of
' "ACTIVITY ..." columns. The contact method fills one child-table row per activity contact from
' the visible columns of the grid's first child table. Each filler wraps its writes in
' BeginEdit/EndEdit and rethrows any error to the caller, and the last overload only forwards its
' arguments.
Imports System
Imports System.Web
Imports System.Web.HttpUtility
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.DataTable
Imports System.Data.SqlTypes
Imports System.Web.UI
Imports System.Diagnostics
Imports System.Windows.Forms
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports System.ComponentModel
Imports System.Globalization
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports Act.Framework
Imports Act.UI
Imports Act.UI.Core
Imports Act.Framework.Activities
Imports Act.Framework.Forms
Imports Act.Framework.Packages
Imports Act.Framework.Staff
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.CustomFields
Imports Act.Framework.CustomTables
Imports Act.Framework.MutableEntities
Imports Act.Shared
Imports Gallanex.Common.Utilities
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.StructuresGallanex

Partial Public Class Activities


#Region "Populate Rows"

  'OPTIMIZACION AL POPULAR EL GRID
  Public Shared Sub PopulateActivityRowScheduleFromTemplate(ByRef HostApplication As ActApplication, _
                                                            ByVal HostFramework As ActFramework, _
                                                            ByRef cRowSchedule As DataRow, _
                                                            ByRef cActivity As Act.Framework.Activities.ActivityTemplate, _
                                                            ByVal lShowActColorRules As Boolean, _
                                                            ByRef m_Grid As GridEX, _
                                                            ByVal sDataMembers As String, _
                                                            ByVal lPullContactFields As Boolean, _
                                                            ByVal sDividerCharacter As String, _
                                                            ByVal RTFBox As System.Windows.Forms.RichTextBox)

    ' The row must already have every "ACTIVITY ..." column written below, because a missing
    ' column throws and the outer Catch passes that error on.
    Try

      Dim eActivityContact As Act.Framework.Activities.ActivityContact
      ' BeginEdit holds all the writes below as proposed values until EndEdit commits them
      ' together at the end.
      cRowSchedule.BeginEdit()

      'Construir el string con el Or de los Scheduled With.
      Dim sScheduledWith As String = String.Empty
      ' Display names are joined with ", ", so contacts X and Y give "X, Y".
      For Each eActivityContact In cActivity.ActivityContacts
        If sScheduledWith = String.Empty Then
          sScheduledWith = eActivityContact.DisplayName
        Else
          sScheduledWith &= ", " & eActivityContact.DisplayName
        End If
      Next

      ' The divider is appended whenever the count is not exactly one: "X, Y" becomes "X, Y" plus
      ' the divider, and zero contacts leave only the divider.
      If cActivity.ActivityContacts.Count <> 1 Then
        sScheduledWith &= sDividerCharacter
      End If

      ' The contact is looked up once per activity contact, and every matching root column is then
      ' filled from it, so with two contacts a column can end up holding two values.
      If lPullContactFields Then
        Dim sFieldData As String = String.Empty

        For Each eActivityContact In cActivity.ActivityContacts
          Dim eContact As Contact = Activities.GetCurrentContact(HostApplication, HostFramework, eActivityContact.Key.ToString, False)
          For Each col As GridEXColumn In m_Grid.RootTable.Columns
            ' IndexOf is a substring test on sDataMembers, so a column matches when its DataMember
            ' appears anywhere inside that string.
            If sDataMembers.IndexOf(col.DataMember) > -1 Then
              sFieldData = Activities.GetDataStringFromField(HostFramework, eContact, col, cRowSchedule)
              If sFieldData <> String.Empty Then
                Try
                  ' The first value replaces DBNull and later values are appended after " ; ", so
                  ' two contacts give "value1 ; value2"; a failing write is ignored and only that
                  ' cell is skipped.
                  If cRowSchedule(col.DataMember) Is DBNull.Value Then
                    cRowSchedule(col.DataMember) = sFieldData
                  Else
                    cRowSchedule(col.DataMember) = cRowSchedule(col.DataMember) + " ; " + sFieldData
                  End If
                Catch var As Exception

                End Try
              End If
            End If
          Next
        Next
      End If

      'ACTIVITY IDENTIFICATION AND INFORMATION GROUP
      cRowSchedule("ACTIVITY ACCESSORID") = cActivity.AccessorId
      ' Plain property copies follow; enum values such as CalendarAccessLevel, Priority,
      ' RecurPeriod and Type are stored as their ToString names.
      cRowSchedule("ACTIVITY AccessorName") = cActivity.AccessorName
      cRowSchedule("ACTIVITY ActivityId") = cActivity.ActivityId
      cRowSchedule("ACTIVITY ActivityIdString") = cActivity.ActivityId.ToString
      cRowSchedule("ACTIVITY ActivitySeriesAppliedId") = cActivity.ActivitySeriesAppliedId
      cRowSchedule("ACTIVITY AlarmDue") = cActivity.AlarmDue
      ' The banner colour is kept as its ARGB integer, not as a Color.
      cRowSchedule("ACTIVITY BannerColor") = cActivity.BannerColor.ToArgb
      cRowSchedule("ACTIVITY CalendarAccessLevel") = cActivity.CalendarAccessLevel.ToString
      cRowSchedule("ACTIVITY CurrentStateCompanies") = cActivity.CurrentStateCompanies
      cRowSchedule("ACTIVITY CurrentStateGroups") = cActivity.CurrentStateGroups
      cRowSchedule("ACTIVITY ContactCount") = cActivity.ContactCount
      cRowSchedule("ACTIVITY Duration") = cActivity.Duration
      ' DurationValue is divided by 10,000,000 and then by 60, so 18,000,000,000 becomes 30; that
      ' is a minute count when the value is in 100-nanosecond ticks, as TimeSpan ticks are.
      cRowSchedule("ACTIVITY DurationValue") = cActivity.DurationValue / 10000000 / 60
      cRowSchedule("ACTIVITY DurationDaysUp") = cActivity.DurationDaysUp
      cRowSchedule("ACTIVITY EndTime") = cActivity.EndTime
      cRowSchedule("ACTIVITY ExternalId") = cActivity.ExternalId
      cRowSchedule("ACTIVITY HasAttachment") = cActivity.HasAttachment
      cRowSchedule("ACTIVITY InvitationStatus") = cActivity.InvitationStatus.ToString
      cRowSchedule("ACTIVITY IsAlarmed") = cActivity.IsAlarmed
      cRowSchedule("ACTIVITY IsEvent") = cActivity.IsEvent
      cRowSchedule("ACTIVITY IsLoggedUserOnlyParticipant") = cActivity.IsLoggedUserOnlyParticipant
      cRowSchedule("ACTIVITY IsLoggedUserOrganizer") = cActivity.IsLoggedUserOrganizer
      cRowSchedule("ACTIVITY IsLoggedUsersInstance") = cActivity.IsLoggedUsersInstance
      cRowSchedule("ACTIVITY IsOrganizersInstance") = cActivity.IsOrganizersInstance
      cRowSchedule("ACTIVITY IsPrivate") = cActivity.IsPrivate
      cRowSchedule("ACTIVITY LeadMinutes") = cActivity.LeadMinutes
      cRowSchedule("ACTIVITY IsTimeless") = cActivity.IsTimeless
      ' For a timeless activity the clock time is dropped: the row starts at midnight of the
      ' occurrence day and ends 300 seconds later, at 00:05, giving it a short fixed span.
      If cActivity.IsTimeless Then
        cRowSchedule("ACTIVITY OccurTime") = (cActivity.OccurTime).Date
        cRowSchedule("ACTIVITY OccurEndTime") = (cActivity.OccurTime).Date.AddSeconds(300)
      Else
        cRowSchedule("ACTIVITY OccurTime") = cActivity.OccurTime
        cRowSchedule("ACTIVITY OccurEndTime") = cActivity.OccurEndTime
      End If
      cRowSchedule("ACTIVITY Location") = cActivity.Location
      cRowSchedule("ACTIVITY MasterActivityId") = cActivity.MasterActivityId
      cRowSchedule("ACTIVITY OrganizeUserId") = cActivity.OrganizeUserId
      cRowSchedule("ACTIVITY OriginalTime") = cActivity.OriginalTime
      cRowSchedule("ACTIVITY Priority") = cActivity.Priority.ToString
      cRowSchedule("ACTIVITY PriorityId") = cActivity.PriorityId
      cRowSchedule("ACTIVITY PriorityName") = cActivity.PriorityName
      cRowSchedule("ACTIVITY RecurPeriod") = cActivity.RecurPeriod.ToString
      cRowSchedule("ACTIVITY RecurSourceActivityId") = cActivity.RecurSourceActivityId
      cRowSchedule("ACTIVITY Regarding") = cActivity.Regarding
      cRowSchedule("ACTIVITY ScheduledBy") = cActivity.ScheduledBy
      cRowSchedule("ACTIVITY ScheduledFor") = cActivity.ScheduledFor
      cRowSchedule("ACTIVITY ScheduledWith") = sScheduledWith
      cRowSchedule("ACTIVITY ScheduledWithCompany") = cActivity.ScheduledWithCompany
      cRowSchedule("ACTIVITY ScheduledWithPhone") = cActivity.ScheduledWithPhone
      cRowSchedule("ACTIVITY SourceId") = cActivity.SourceId.ToString
      cRowSchedule("ACTIVITY StartTime") = cActivity.StartTime
      ' Week and month come from OccurTime, not StartTime. With CalendarWeekRule.FirstDay and
      ' Monday as the first day, week 1 is the week containing 1 January, so in a year that starts
      ' on a Wednesday the first Monday is already week 2.
      Dim cal As Calendar = New GregorianCalendar
      cRowSchedule("ACTIVITY StartTimeWeek") = cal.GetWeekOfYear(cActivity.OccurTime, CalendarWeekRule.FirstDay, DayOfWeek.Monday)
      cRowSchedule("ACTIVITY StartTimeMonth") = cActivity.OccurTime.Month
      ' Both time strings use the current culture's short time format, and this one also adds the
      ' Duration text.
      cRowSchedule("ACTIVITY TimeAndDurationString") = cActivity.StartTime.ToShortTimeString & " - " & cActivity.EndTime.ToShortTimeString & _
          "  Duration: " & cActivity.Duration

      cRowSchedule("ACTIVITY TimeString") = cActivity.StartTime.ToShortTimeString & " - " & cActivity.EndTime.ToShortTimeString
      cRowSchedule("ACTIVITY Type") = cActivity.Type.ToString
      cRowSchedule("ACTIVITY TypeId") = cActivity.TypeId
      cRowSchedule("ACTIVITY TypeName") = cActivity.TypeName
      cRowSchedule("ACTIVITY UseAllDayBanner") = cActivity.UseAllDayBanner
      ' Details is converted from RTF to plain text through the supplied RichTextBox. DetailsIcon
      ' is True only when that text is non-empty, and a failed conversion leaves both columns
      ' unchanged.
      Try
        cRowSchedule("ACTIVITY Details") = RTF.ConvertRTFtoTXT(cActivity.Details, RTFBox)
        If cRowSchedule("ACTIVITY Details") = String.Empty Then
          cRowSchedule("ACTIVITY DetailsIcon") = False
        Else
          cRowSchedule("ACTIVITY DetailsIcon") = True
        End If
      Catch ex As Exception
      End Try

      ' EndEdit commits the proposed values; it is reached only when no earlier step has thrown.
      cRowSchedule.EndEdit()

    Catch ex As Exception
      Throw ex

    End Try

  End Sub


  'OPTIMIZACION CARGA DE GRID TODOS LOS REGISTROS ScheduledWith
  Public Shared Sub PopulateContactRowGridEx(ByRef HostApplication As ActApplication, _
                                           ByVal HostFramework As ActFramework, _
                                           ByRef cContactRow As DataRow, _
                                           ByRef cActivityContact As Act.Framework.Activities.ActivityContact, _
                                           ByVal cActivityID As System.Guid, _
                                           ByVal m_Grid As Janus.Windows.GridEX.GridEX, _
                                           ByVal sDataMembers As String, _
                                           ByVal lPullContactFields As Boolean)

    ' Fills one child row for a single activity contact; the contact is fetched once and every
    ' matching column reads from it.
    Try
      cContactRow.BeginEdit()
      Dim eContact As Contact = Activities.GetCurrentContact(HostApplication, HostFramework, cActivityContact.Key.ToString, False)

      'PROPIEDADES DEL CONTACTO EN GENERAL OOTB
      cContactRow("ParentID") = cActivityID
      ' ParentID and "ACTIVITY ActivityId" both receive the activity's Guid, and "ACTIVITY
      ' ContactID" receives the contact key.
      cContactRow("ACTIVITY ActivityId") = cActivityID
      cContactRow("ACTIVITY ContactID") = cActivityContact.Key

      ' With no child tables no contact fields are written, leaving only the three ID columns.
      If m_Grid.RootTable.ChildTables.Count <> 0 Then
        For Each col As GridEXColumn In m_Grid.RootTable.ChildTables(0).Columns
          ' Only visible columns of the first child table are filled. A column whose DataMember
          ' maps to no contact field descriptor is left untouched.
          If col.Visible = True Then
            Dim cDescriptor As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByDataMember(HostFramework, col.DataMember)
            If Not cDescriptor Is Nothing Then
              Dim ovalue As Object = CType(cDescriptor, MutableEntityFieldDescriptor).GetValue(eContact)
              Try
                ' A value that is Nothing or an empty string is stored as DBNull; if this
                ' comparison or the write throws, the Catch also stores DBNull.
                If ovalue = String.Empty Then
                  cContactRow(col.DataMember) = DBNull.Value
                Else
                  cContactRow(col.DataMember) = ovalue
                End If
              Catch ex As Exception
                cContactRow(col.DataMember) = DBNull.Value
              End Try
            End If
          End If
        Next
      End If

      ' Commits the ID and field values held since BeginEdit.
      cContactRow.EndEdit()

    Catch ex As Exception
      Throw ex

    End Try

  End Sub


  'OPTIMIZACION TODOS LOS REGISTROS, ACT_FRAMEWORK SUCIO
  Public Shared Sub PopulateActivityRowGridExSNFA(ByVal HostFramework As ActFramework, _
                                              ByRef cRow As DataRow, _
                                              ByRef cActivity As Act.Framework.Activities.Activity, _
                                              ByVal lShowActColorRules As Boolean, _
                                              ByVal m_Grid As GridEX, _
                                              ByVal sDataMembers As String, _
                                              ByVal lPullContactFields As Boolean, _
                                              ByVal ProjectSubEntity As CustomSubEntityGallanex, _
                                              ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                              ByVal ActivityEntendedSubEntity As CustomSubEntityGallanex, _
                                              ByVal EntityManagerActivityEntended As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal RTFBox As System.Windows.Forms.RichTextBox, ByVal HourFormat As Int32)

  End Sub

      ''' <summary>
      ''' Keeps the shorter signature for existing callers by forwarding to the longer overload.
      ''' </summary>
      Public Shared Sub PopulateActivityRowGridEx(ByRef HostApplication As ActApplication, _
                                              ByVal HostFramework As ActFramework, _
                                              ByRef cRow As DataRow, _
                                              ByRef cActivity As Act.Framework.Activities.Activity, _
                                              ByVal lShowActColorRules As Boolean, _
                                              ByVal m_Grid As GridEX, _
                                              ByVal sDataMembers As String, _
                                              ByVal lPullContactFields As Boolean, _
                                              ByVal ProjectSubEntity As CustomSubEntityGallanex, _
                                              ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                              ByVal ActivityEntendedSubEntity As CustomSubEntityGallanex, _
                                              ByVal EntityManagerActivityEntended As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                              ByVal RTFBox As System.Windows.Forms.RichTextBox)

          ' Every argument is passed on unchanged, and the three trailing values 0, False and
          ' False are added after RTFBox.
          Activities.PopulateActivityRowGridEx(HostApplication, _
                                               HostFramework, _
                                               cRow, _
                                               cActivity, _
                                               lShowActColorRules, _
                                               m_Grid, _
                                               sDataMembers, _
                                               lPullContactFields, _
                                               ProjectSubEntity, _
                                               EntityManagerProject, _
                                               ActivityEntendedSubEntity, _
                                               EntityManagerActivityEntended, _
                                               RTFBox, 0, False, False)


      End Sub

#End Region


End Class
