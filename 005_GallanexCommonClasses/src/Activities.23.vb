' Opens the editor for an activity: either the host's standard dialog, or a custom form bound to
' an extended sub-entity that a relation row links to the activity. GetEditStyle reads a rules
' data set to decide, per activity type name, whether the custom editor applies. InstallTemplates
' makes sure a layout file exists by copying a bundled template chosen from the type name.
' EditActivityExtened finds or creates the linked sub-entity, loads view and default preferences,
' builds the per-type layout path, and shows the form modal or modeless depending on a preference.
' Errors are logged and turned into False, Nothing or the ACT style rather than thrown.
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.Events
Imports Act.Framework.Activities
Imports Act.Framework.Groups
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Opportunities
Imports Act.UI.Menus

Imports Janus.Windows.GridEX

Imports Gallanex.Common.Utilities

Imports Gallanex.Common.Classes.UserPreferences

Imports Workgroup = Act.Framework.Groups
Imports System.Data.SqlClient
Imports System.IO

Imports Act.Shared

Imports Gallanex.Common.Toolkit.GallanexUser
Imports Act.UI.Forms
Imports Act.UI.Activities

Imports Act.UI


Partial Public Class Activities



  ''' <summary>
  ''' Returns True when the edit is confirmed with OK, or when there is no activity at all. Returns
  ''' False when it is cancelled, shown modeless, or anything fails. A Nothing
  ''' cEntityManagerExtended falls back to the host's own activity dialog.
  ''' </summary>
  Friend Shared Function EditActivityExtened(ByRef HostApplication As ActApplication, HostFramework As ActFramework, EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal Activity As Activity, ByVal isNew As Boolean, cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean

    Try
      If Activity Is Nothing Then
        Return True
      End If
      Dim SubEntityActivityExtended As CustomSubEntityGallanex = Nothing
      If cEntityManagerExtended Is Nothing Then
        If HostApplication.UIActivityManager.EditActivity(Activity, False) = DialogResult.OK Then
          Return True
        End If
      Else
        Dim dr As DataRow = Nothing
        Try
          ' Looks up the relation row tying this activity's id to an extended sub-entity, with the
          ' final flag False. The later lookups pass True after a sub-entity is created. A failure
          ' here returns False before any entity is made.
          dr = CustomSubEntityRelations.GetRelationRow(HostFramework, EntityDataMode, cEntityManagerRelation, Activity.ActivityId, ACTData.ACTTableName.TBL_ACTIVITY.ToString, Nothing, ACTData.GALLANEX_EXTENDED_ACTIVITY, False)
        Catch ex As Exception
          LogError.Write(ex, "EditActivityExtened:GetRelationRow")
          Return False
        End Try

        ' With no relation yet, this creates the extended sub-entity, passing the current user's
        ' own contact record as a list. It saves the entity, then fetches the relation row again
        ' with the new child id.
        If dr Is Nothing Then

          Try
            SubEntityActivityExtended = CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, cEntityManagerExtended, HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord), Activity, cEntityManagerExtended, cEntityManagerRelation)
            SubEntityActivityExtended?.Update()
            dr = CustomSubEntityRelations.GetRelationRow(HostFramework, EntityDataMode, cEntityManagerRelation, Activity.ActivityId, ACTData.ACTTableName.TBL_ACTIVITY.ToString, SubEntityActivityExtended.ID, ACTData.GALLANEX_EXTENDED_ACTIVITY, True)
          Catch ex As Exception
            LogError.Write(ex, "EditActivityExtened:dr Is Nothing")
          End Try

        Else

          Try
            ' An existing relation stores the sub-entity id in ChildEntityID as text. A value that
            ' is not a GUID, or that matches no entity, leaves SubEntityActivityExtended as
            ' Nothing, which is handled below.
            SubEntityActivityExtended = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(dr("ChildEntityID").ToString), cEntityManagerExtended)
          Catch ex As Exception
            LogError.Write(ex, "EditActivityExtened:dr NOT Nothing")
          End Try

        End If

        ' Second attempt to create the sub-entity when the lookup above produced nothing, so the
        ' form gets an entity unless creation itself fails.
        If SubEntityActivityExtended Is Nothing Then
          Try
            SubEntityActivityExtended = CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, cEntityManagerExtended, HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord), Activity, cEntityManagerExtended, cEntityManagerRelation)
            SubEntityActivityExtended?.Update()
            dr = CustomSubEntityRelations.GetRelationRow(HostFramework, EntityDataMode, cEntityManagerRelation, Activity.ActivityId, ACTData.ACTTableName.TBL_ACTIVITY.ToString, SubEntityActivityExtended.ID, ACTData.GALLANEX_EXTENDED_ACTIVITY, True)
          Catch ex As Exception
            LogError.Write(ex, "EditActivityExtened:SubEntityActivityExtended Is Nothing")
          End Try
        End If

        Dim cEntityListActivities As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
        Try
          ' The form edits through a one-item list bound via a BindingSource rather than through
          ' the entity directly.
          cEntityListActivities = CustomSubEntity.GetCustomSubEntityAsCustomEntityList(SubEntityActivityExtended, cEntityManagerExtended)
        Catch ex As Exception
          LogError.Write(ex, "EditActivityExtened:cEntityListActivities")
        End Try
        Dim EntityBindingSource = New BindingSource
        Try
          EntityBindingSource.DataSource = cEntityListActivities
        Catch ex As Exception
          LogError.Write(ex, "EditActivityExtened:EntityBindingSource")
        End Try

        Dim msPreferenceFolder As String = ""
        Dim WorkgroupPath As String = ""
        Dim mPreferencesDisplay As Preferences_View = Nothing
        Dim mPreferencesDefault As Preferences_Impact = Nothing
        Dim sPreferenceFolder As String = String.Empty
        Try
          ' Preferences are built from the user's Documents folder, the workgroup path and the
          ' current database. A failure in this block leaves the later values empty or Nothing,
          ' and the form is still constructed with them.
          msPreferenceFolder = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\" & "Gallanex Impact V11" & "\" & "Gallanex.UI.Toolkit" & "\"
          WorkgroupPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
          mPreferencesDisplay = New Preferences_View(msPreferenceFolder, WorkgroupPath, HostFramework.CurrentDatabase, ACTData.GALLANEX_EXTENDED_ACTIVITY, True, String.Empty)
          mPreferencesDefault = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\" & "Gallanex Impact V11" & "\" & "Gallanex.UI.Toolkit" & "\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
          ' The layout path is per activity type, with spaces turned into underscores and invalid
          ' characters removed. A type named "Phone Call" maps to
          ' TOOLKITEXTENDED_ACTV\Phone_Call.dly in the shared preference folder.
          sPreferenceFolder = mPreferencesDefault.PreferenceFolderShared & "\" & "TOOLKITEXTENDED_ACTV" & "\" & Strings.StripInvalidCharacters(Activity.Type.Name.ToString.Replace(" ", "_"), "") & ".dly"
        Catch ex As Exception
          LogError.Write(ex, "EditActivityExtened:sPreferenceFolder")
        End Try

        Dim oEntityDialog As frmSubEntityItemEditGallanexActivities = Nothing
        Try
          oEntityDialog = New frmSubEntityItemEditGallanexActivities(HostApplication, HostFramework, Activity, isNew, ACTData.GALLANEX_EXTENDED_ACTIVITY, cEntityManagerExtended, EntityBindingSource, SubEntityActivityExtended, Nothing, Nothing, Nothing, mPreferencesDisplay, mPreferencesDefault, Nothing, sPreferenceFolder)
        Catch ex As Exception
          LogError.Write(ex, "EditActivityExtened:frmSubEntityItemEditGallanexActivities")
        End Try

        ' If construction failed, the show calls below throw on Nothing; that is caught and
        ' logged, and the method ends with False.
        If Not oEntityDialog Is Nothing Then
          Try
            oEntityDialog.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
            oEntityDialog.AutoScroll = True
            oEntityDialog.ControlBox = True
          Catch ex As Exception
            LogError.Write(ex, "EditActivityExtened:oEntityDialog.FormBorderStyle")
          End Try
        End If

        ' With MultipleEditFormsSwitch set to TRUE, the form is shown modeless and the method
        ' returns False at once. The form is not disposed here, and its outcome is not reported to
        ' the caller.
        If mPreferencesDefault IsNot Nothing AndAlso mPreferencesDefault.GetValue("MultipleEditFormsSwitch") = "TRUE" Then
          Try
            oEntityDialog.Show(HostApplication)
            Return False
          Catch ex As Exception
            LogError.Write(ex, "EditActivityExtened:oEntityDialog.ShowDialog=TRUE")
          End Try
        Else
          Try
            ' On the modal path only OK counts as success, and the Finally disposes the form
            ' however it closes.
            If oEntityDialog.ShowDialog(HostApplication) = DialogResult.OK Then
              Return True
            End If
            Return False
          Catch ex As Exception
            LogError.Write(ex, "EditActivityExtened:oEntityDialog.ShowDialog")
          Finally
            oEntityDialog?.Dispose()
          End Try
        End If
      End If
    Catch ex As Exception
      LogError.Write(ex, "EditActivityExtened")
    End Try

    Return False

  End Function


  ''' <summary>
  ''' Returns the layout path once it exists, copying a bundled template into place when it does
  ''' not. String.Empty means no template file was found; Nothing means an error was logged.
  ''' </summary>
  Public Shared Function InstallTemplates(DLYLayoutFileName As String, ActivityName As String) As String

    Try

      ' An existing layout file is returned as is and never overwritten.
      If System.IO.File.Exists(DLYLayoutFileName) = False Then

        Dim DLY As String = String.Empty

        ' Matching is a case-insensitive substring test taken in this order, and the first hit
        ' wins. "Sales Meeting" gets the Meeting template, but "Personal Call" gets Call because
        ' CALL is tested before PERSONAL. Names matching nothing also use Meeting.
        If ActivityName.ToUpper.Contains("CALL") Then
          DLY = Application.StartupPath & "\\" & "Plugins" & "\" & "Gallanex Computing" & "\" & "CalendarTemplates" & "\" & "TOOLKITEXTENDED_ACTV.Call.dly"
        ElseIf ActivityName.ToUpper.Contains("APPOINTMENT") Then
          DLY = Application.StartupPath & "\\" & "Plugins" & "\" & "Gallanex Computing" & "\" & "CalendarTemplates" & "\" & "TOOLKITEXTENDED_ACTV.Appointment.dly"
        ElseIf ActivityName.ToUpper.Contains("MEETING") Then
          DLY = Application.StartupPath & "\\" & "Plugins" & "\" & "Gallanex Computing" & "\" & "CalendarTemplates" & "\" & "TOOLKITEXTENDED_ACTV.Meeting.dly"
        ElseIf ActivityName.ToUpper.Contains("TO-DO") Then
          DLY = Application.StartupPath & "\\" & "Plugins" & "\" & "Gallanex Computing" & "\" & "CalendarTemplates" & "\" & "TOOLKITEXTENDED_ACTV.To-Do.dly"
        ElseIf ActivityName.ToUpper.Contains("VACATION") Then
          DLY = Application.StartupPath & "\\" & "Plugins" & "\" & "Gallanex Computing" & "\" & "CalendarTemplates" & "\" & "TOOLKITEXTENDED_ACTV.Vacation.dly"
        ElseIf ActivityName.ToUpper.Contains("PERSONAL") Then
          DLY = Application.StartupPath & "\\" & "Plugins" & "\" & "Gallanex Computing" & "\" & "CalendarTemplates" & "\" & "TOOLKITEXTENDED_ACTV.Personal_Activity.dly"
        Else
          DLY = Application.StartupPath & "\\" & "Plugins" & "\" & "Gallanex Computing" & "\" & "CalendarTemplates" & "\" & "TOOLKITEXTENDED_ACTV.Meeting.dly"
        End If

        If System.IO.File.Exists(DLY) = True Then
          System.IO.File.Copy(DLY, DLYLayoutFileName)
          Return DLYLayoutFileName
        Else
          ' If the chosen template file is missing, the Call template is the last fallback.
          DLY = Application.StartupPath & "\\" & "Plugins" & "\" & "Gallanex Computing" & "\" & "CalendarTemplates" & "\" & "TOOLKITEXTENDED_ACTV.Call.dly"
          If System.IO.File.Exists(DLY) = True Then
            System.IO.File.Copy(DLY, DLYLayoutFileName)
            Return DLYLayoutFileName
          Else
            Return String.Empty
          End If
        End If

      Else
        Return DLYLayoutFileName
      End If

    Catch ex As Exception
      LogError.Write(ex, "InstallTemplates")
    End Try

    Return Nothing

  End Function

  ''' <summary>
  ''' ACT selects the host's standard editor and Gallanex the custom form; ACT is also returned
  ''' whenever no rule decides.
  ''' </summary>
  Public Enum EditStyle
    ACT = 0
    Gallanex = 1
  End Enum

  ''' <summary>
  ''' The first Rules row whose Column2 equals the type name, ignoring case, decides the result: an
  ''' isEnabled of True gives Gallanex, and any other value gives ACT. Rows with a null Column2 are
  ''' skipped.
  ''' </summary>
  Public Shared Function GetEditStyle(odsTypesEditForms As DataSet, ActivityTypeName As String) As EditStyle
    Try
      For Each dr As DataRow In odsTypesEditForms.Tables("Rules").Rows
        If Not dr("Column2") Is DBNull.Value Then
          If dr("Column2").ToString.ToUpper = ActivityTypeName.ToString.ToUpper Then
            If dr("isEnabled") = True Then
              Return EditStyle.Gallanex
            Else
              Return EditStyle.ACT
            End If
          End If
        End If
      Next
      ' No matching rule, or any error such as a missing Rules table, yields ACT.
      Return EditStyle.ACT
    Catch ex As Exception
      LogError.Write(ex, "GetEditStyle")
    End Try
    Return EditStyle.ACT
  End Function

  ''' <summary>
  ''' Signature for handlers that receive a single Activity.
  ''' </summary>
  Public Delegate Sub EventHandlerEntity(ByVal Activity As Activity)


End Class
