' Loads a saved Janus GridEX layout from disk into the grid and applies one of two default styles.
' It then walks every root-table column and stores an ACT field descriptor in the column's Tag.
' The lookup used depends on the upper-cased prefix of the column's DataMember: contact, company,
' group, opportunity, note, history, activity, the extended-activity entity, the caller's custom
' entity, or any other custom entity named by that prefix. Memo and binary fields get matching
' formatting, and most branches hide columns whose descriptor cannot be found. A damaged layout
' XML triggers a prompt, a reload from the factory layout and a save over the damaged file. The
' descriptor pass runs only when the file exists and the framework is logged on.
Imports System.Data.SqlClient
Imports Gallanex.Common.Utilities
Imports System.IO
Imports Act.Framework.Database
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes
Imports Act.Framework.Groups
Imports Gallanex.Common.Views.Groups
Imports Act.UI
Imports Act.Framework.Companies
Imports Act.Framework.Activities
Imports Act.Framework.Opportunities
Imports Janus.Windows.TimeLine
Imports System.Reflection
Imports System.Web.HttpUtility
Partial Public Class GridExFunctions

    Public Shared Sub GridExLoadLayouts(ByVal LayoutFileName As String, ByVal LayoutNameFactory As String, ByVal mGridEx As GridEX, ByVal HostFramework As ActFramework, ByVal sDataMembers As String, ByVal ACTDatabasesType As Object, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal VirtualMode As Boolean, ByVal DefaultStyleType As DefaultStyleType)

        ' Holds the upper-cased name of the caller's custom entity. The column loop uses it as a
        ' DataMember prefix to route columns to EntityManager.
        Dim sCustEntity As String
        Try
            ' When the layout file is missing, nothing at all is done: the grid keeps its current
            ' columns, style and settings, and no descriptors are attached.
            If System.IO.File.Exists(LayoutFileName) Then

                Try
                    ' The Using block disposes the stream even when LoadLayoutFile throws. This
                    ' releases the file before the XmlException handler saves the rebuilt layout
                    ' to the same path. FileShare.Read lets other readers open the file at the
                    ' same time.
                    Using fs As New System.IO.FileStream(LayoutFileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                        mGridEx.LoadLayoutFile(fs)
                    End Using
                    ' Styling and the combo-box filter buttons are applied only after a successful
                    ' load. If DefaultStyleType matches neither case, the layout's own appearance
                    ' is kept.
                    Select Case DefaultStyleType
                        Case GridExFunctions.DefaultStyleType.ImpactV5
                            GridExSetDefaultStyle(mGridEx)
                        Case GridExFunctions.DefaultStyleType.ImpactAOS
                            GridExSetDefaultStyleAOS(mGridEx)
                    End Select
                    For Each colDefault As GridEXColumn In mGridEx.RootTable.Columns
                        colDefault.FilterRowButtonStyle = Janus.Windows.GridEX.FilterRowButtonStyle.ComboBox
                    Next

                Catch ex As Xml.XmlException
                    ' Damaged XML is rebuilt from the factory layout only when LayoutNameFactory is
                    ' non-empty. The retry passes an empty name, so if that file fails there, the
                    ' user is not prompted a second time. The save that follows writes the rebuilt
                    ' grid over the damaged file.
                    If LayoutNameFactory <> String.Empty Then
                        ' The caption shows only the text after the last backslash, so
                        ' "Layouts\Contacts.gxl" appears as "Contacts.gxl", followed by the full
                        ' path on the next line.
                        If MessageBox.Show("This layout file is damaged : " & LayoutFileName.Substring(LayoutFileName.LastIndexOf("\") + 1) _
                                           & Chr(13) & LayoutFileName & Chr(13) & Chr(13) & "Click 'OK' to recreate this layout", _
                                   "Grid Layout", MessageBoxButtons.OK, _
                                   MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
                            ' Only four arguments are passed, so the other parameters of this call
                            ' take whatever values its overload or defaults give them.
                            GridExLoadLayouts(LayoutNameFactory, "", mGridEx, HostFramework)
                            GridExSaveLayouts(LayoutFileName, mGridEx)
                        End If
                    End If
                Catch ex As UnauthorizedAccessException
                    ' Access and I/O errors are shown to the user but not logged. Any other
                    ' failure is logged silently under the file name. In every case, execution
                    ' continues to the descriptor pass below with whatever columns the grid
                    ' currently holds.
                    MessageBox.Show(ex.Message, "GridExLoadLayouts", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Catch ex As System.IO.IOException
                    MessageBox.Show(ex.Message, "GridExLoadLayouts", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Catch ex As Exception
                    LogError.Write(ex, "GridExLoadLayouts-" & LayoutFileName)
                Finally
                End Try

                sCustEntity = "EntityManager.ManagedEntity.Name.ToUpper"
                ' With a manager supplied, for example one whose entity is "Order", sCustEntity
                ' becomes "ORDER". Columns like "ORDER NAME" then take the custom-entity branch.
                If Not EntityManager Is Nothing Then
                    sCustEntity = EntityManager.ManagedEntity.Name.ToUpper
                End If

                ' These grid-wide settings are applied whether or not the user is logged on. The
                ' tag marks the root table with "ImpactV5|" regardless of which DefaultStyleType
                ' was chosen.
                mGridEx.HideSelection = HideSelection.WhenFocusLost
                mGridEx.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
                mGridEx.RootTable.FormatConditions.Clear()
                mGridEx.RootTable.Tag = "ImpactV5|"
                ' Field descriptors come from the live ACT schema, so without a logged-on session
                ' the method stops here and leaves every column's Tag as loaded.
                If Not HostFramework.IsLoggedOn Then Return


                ' Add Field Desriptors to GridEx Columns
                For Each c As GridEXColumn In mGridEx.RootTable.Columns

                    ' These properties are reset on each column before branching. Whatever the
                    ' layout file stored for format mode, binding, comparison, sort indicator or
                    ' owner drawing is replaced, even for columns no branch recognises.
                    c.FormatMode = FormatMode.Default
                    c.BoundMode = ColumnBoundMode.Bound
                    c.CompareTarget = ColumnCompareTarget.Text
                    c.SortIndicator = SortIndicator.None
                    c.OwnerDrawnMode = ColumnOwnerDrawnMode.None
                    ' Each column has its own Try, so a failure in one column is logged and the
                    ' loop moves on to the next column.
                    Try


                        ' The trailing space in each prefix matters. For example, "OPPORTUNITY "
                        ' does not match "OPPORTUNITYPRODUCT X", so that column reaches its own
                        ' branch instead. The ElseIf order also means these fixed prefixes are
                        ' tested before the custom-entity prefixes further down.
                        If c.DataMember.ToUpper.StartsWith("CONTACT ") Then

                            ' The ID column gets a hand-built numeric descriptor. Continue For
                            ' skips the lookup, so the ID column is never hidden or re-aliased.
                            If c.DataMember.ToUpper = "CONTACT CONTACTID" Then
                                c.Tag = New FieldDescriptor("CONTACTID", "CONTACTID", RecordType.Contact, FieldDataType.Numeric)
                                Continue For
                            End If

                            '' Get Contact field Descriptor
                            '' Gets the FieldDescriptor objects that represent user-editable, visible fields
                            '' from the schema for the Contact table if there is a match
                            Dim fd As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(c.DataMember, HostFramework)

                            ' A column the schema lookup does not recognise is hidden rather than
                            ' removed, so it stays in the layout and is saved back with it.
                            If Not fd Is Nothing Then
                                c.Tag = fd
                                If fd.Alias Is Nothing = False Then
                                    ' When the descriptor carries an alias, the column is rebound
                                    ' to the prefix plus that alias. Any name the lookup accepts
                                    ' therefore ends up bound under one consistent member name.
                                    c.DataMember = "CONTACT " & fd.Alias
                                End If
                                If fd.ACTFieldType = FieldDataType.Memo Then
                                    c.FormatString = "Memo"
                                    c.HasValueList = False
                                End If
                                If fd.ACTFieldType = FieldDataType.Binary Then
                                    c.FormatString = "Picture"
                                    c.ButtonStyle = ButtonStyle.NoButton
                                    c.BoundMode = ColumnBoundMode.Bound
                                End If
                            Else
                                c.Visible = False
                            End If


                        ElseIf c.DataMember.ToUpper.StartsWith("COMPANY ") Then

                            Dim fd As Act.Framework.Companies.CompanyFieldDescriptor = Nothing
                            ' The ID check is the same as for contacts: a numeric descriptor is
                            ' built by hand, and the column skips the lookup below.
                            If fd Is Nothing And c.DataMember.ToUpper = "COMPANY COMPANYID" Then
                                c.Tag = New FieldDescriptor("COMPANY", "COMPANYID", RecordType.Company, FieldDataType.Numeric)
                                Continue For
                            End If

                            '' Get Company field Descriptor
                            '' Gets the FieldDescriptor objects that represent user-editable, visible fields
                            '' from the schema for the Company table if there is a match
                            fd = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(c.DataMember, HostFramework)

                            If Not fd Is Nothing Then
                                c.Tag = fd
                                If fd.Alias Is Nothing = False Then
                                    c.DataMember = "COMPANY " & fd.Alias
                                End If
                                If fd.ACTFieldType = FieldDataType.Memo Then
                                    c.FormatString = "Memo"
                                    c.HasValueList = False
                                End If

                                If fd.ACTFieldType = FieldDataType.Binary Then
                                    c.FormatString = "Picture"
                                    c.ButtonStyle = ButtonStyle.NoButton
                                    c.BoundMode = ColumnBoundMode.Bound
                                End If
                            Else

                                c.Visible = False
                            End If


                        ElseIf c.DataMember.ToUpper.StartsWith("GROUP ") Then

                            ' Group ID columns are handled like the contact and company ID
                            ' columns: a numeric descriptor is built by hand, and the lookup is
                            ' skipped.
                            If c.DataMember.ToUpper = "GROUP GROUPID" Then
                                c.Tag = New FieldDescriptor("GROUP", "GROUPID", RecordType.Group, FieldDataType.Numeric)
                                Continue For
                            End If

                            '' Get Group field Descriptor
                            '' Gets the FieldDescriptor objects that represent user-editable, visible fields from the schema for the Group table
                            Dim fd As Act.Framework.Groups.GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(c.DataMember, HostFramework)

                            If Not fd Is Nothing Then
                                c.Tag = fd
                                If fd.Alias Is Nothing = False Then
                                    c.DataMember = "GROUP " & fd.Alias
                                End If
                                If fd.ACTFieldType = FieldDataType.Memo Then
                                    c.FormatString = "Memo"
                                    c.HasValueList = False
                                End If
                                If fd.ACTFieldType = FieldDataType.Binary Then
                                    c.FormatString = "Picture"
                                    c.ButtonStyle = ButtonStyle.NoButton
                                    c.BoundMode = ColumnBoundMode.Bound
                                End If

                            Else
                                c.Visible = False
                            End If

                        ElseIf c.DataMember.ToUpper.StartsWith("OPPORTUNITY ") Then

                            ' Opportunity fields are looked up as mutable-entity descriptors, and
                            ' the result has the same Alias and ACTFieldType members used in the
                            ' other branches.
                            If c.DataMember.ToUpper = "OPPORTUNITY OPPORTUNITYID" Then
                                c.Tag = New FieldDescriptor("OPPORTUNITY", "OPPORTUNITYID", RecordType.Company, FieldDataType.Numeric)
                                Continue For
                            End If

                            ' The framework is the first argument here, which is the reverse of
                            ' the contact, company, group and note lookups.
                            Dim mfd As MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, c.DataMember)

                            If Not mfd Is Nothing Then
                                c.Tag = mfd
                                If mfd.Alias Is Nothing = False Then
                                    c.DataMember = "OPPORTUNITY " & mfd.Alias
                                End If
                                If mfd.ACTFieldType = FieldDataType.Memo Then
                                    c.FormatString = "Memo"
                                    c.HasValueList = False
                                End If
                                If mfd.ACTFieldType = FieldDataType.Binary Then
                                    c.FormatString = "Picture"
                                    c.ButtonStyle = ButtonStyle.NoButton
                                    c.BoundMode = ColumnBoundMode.Bound
                                End If

                            Else
                                c.Visible = False
                            End If

                        ElseIf c.DataMember.ToUpper.StartsWith("OPPORTUNITYPRODUCT ") Then

                        ElseIf c.DataMember.ToUpper.StartsWith("NOTE ") Then
                            '' Get Note field Descriptor
                            '' Gets the FieldDescriptor objects that represent user-editable, visible fields
                            '' from the schema for the Note table if there is a match
                            Dim fd As Act.Framework.Notes.NoteFieldDescriptor = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY(c.DataMember, HostFramework)

                            ''Handle missing Red Gate entries
                            If fd Is Nothing And c.DataMember.ToUpper = "NOTE Create_Date".ToUpper Then
                                ' Each fallback runs only while fd is still Nothing, so the first
                                ' match wins. Both sides of each comparison are upper-cased, which
                                ' makes the test case-insensitive; for example, "note create_date"
                                ' also maps to the CREATEDATE descriptor.
                                fd = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY("CREATEDATE", HostFramework)
                            End If

                            If fd Is Nothing And c.DataMember.ToUpper = "NOTE EDIT_DATE".ToUpper Then
                                fd = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY("EDITDATE", HostFramework)
                            End If

                            If fd Is Nothing And c.DataMember.ToUpper = "NOTE Is_Private".ToUpper Then
                                fd = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY("Private", HostFramework)
                            End If

                            If fd Is Nothing And c.DataMember.ToUpper = "NOTE Last_Edited_By".ToUpper Then
                                fd = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY("Edited By", HostFramework)
                            End If

                            If fd Is Nothing And c.DataMember.ToUpper = "NOTE Note".ToUpper Then
                                fd = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY("Notetext", HostFramework)
                            End If

                            If fd Is Nothing And c.DataMember.ToUpper = "NOTE Note_Date".ToUpper Then
                                fd = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY("DisplayDate", HostFramework)
                            End If

                            If fd Is Nothing And c.DataMember.ToUpper = "NOTE RECORD_CREATOR".ToUpper Then
                                ' The record creator, record manager and note ID columns set Tag
                                ' directly and leave fd as Nothing. The fd-based block below
                                ' therefore keeps their tags, and only the "NOTE NOTE" memo rule
                                ' can still touch them.
                                c.Tag = New Act.Framework.Notes.NoteFieldDescriptor(Act.Framework.Notes.NoteField.RecordOwner)
                            End If

                            If fd Is Nothing And c.DataMember.ToUpper = "NOTE RECORD_MANAGER".ToUpper Then
                                c.Tag = New Act.Framework.Notes.NoteFieldDescriptor(Act.Framework.Notes.NoteField.RecordManager)
                            End If

                            If fd Is Nothing And c.DataMember.ToUpper = "NOTE NOTEID".ToUpper Then
                                c.Tag = New FieldDescriptor("NOTE", "NOTEID", RecordType.Company, FieldDataType.Numeric)
                            End If

                            Dim sFldDesc As String
                            If fd Is Nothing Then
                                sFldDesc = ""
                            End If


                            ' The note branch never hides a column. A note column that nothing
                            ' matched stays visible with whatever Tag it already had.
                            If Not fd Is Nothing Then
                                c.Tag = fd
                                If (fd).ACTFieldType = FieldDataType.Memo Then
                                    c.FormatString = "Memo"
                                    c.HasValueList = False
                                End If
                                If (fd).ACTFieldType = FieldDataType.Binary Then
                                    c.FormatString = "Picture"
                                    c.ButtonStyle = ButtonStyle.NoButton
                                    c.BoundMode = ColumnBoundMode.Bound
                                End If
                                ' The "NOTE NOTE" column is forced to memo formatting on both
                                ' paths, whether or not a descriptor was found and whatever its
                                ' field type.
                                If c.DataMember.ToUpper = "NOTE NOTE".ToUpper Then
                                    c.FormatString = "Memo"
                                    c.HasValueList = False
                                End If

                            Else

                                If c.DataMember.ToUpper = "NOTE NOTE".ToUpper Then
                                    c.FormatString = "Memo"
                                    c.HasValueList = False
                                End If
                            End If


                        ElseIf c.DataMember.ToUpper.StartsWith("HISTORY ") Then

                            '' Get History field Descriptor
                            c.Tag = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY(c.DataMember, HostFramework)

                            ' The lookup result is first written to Tag and then fetched again
                            ' into fd. If fd stays Nothing, the column keeps the Tag from the
                            ' first call.
                            Dim fd As Act.Framework.Histories.HistoryFieldDescriptor = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY(c.DataMember, HostFramework)

                            ''Handle missing Red Gate entries and pseudoField ActivityId
                            If fd Is Nothing And c.DataMember.ToUpper = "HISTORY Create_Date".ToUpper Then
                                fd = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY("CREATEDATE", HostFramework)
                            End If

                            If fd Is Nothing And c.DataMember.ToUpper = "HISTORY EDIT_DATE".ToUpper Then
                                fd = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY("EDITDATE", HostFramework)
                            End If

                            If fd Is Nothing And c.DataMember.ToUpper = "HISTORY Is_Private".ToUpper Then
                                fd = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY("Private", HostFramework)
                            End If

                            If fd Is Nothing And c.DataMember.ToUpper = "HISTORY Last_Edited_By".ToUpper Then
                                fd = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY("Edited By", HostFramework)
                            End If

                            ' Unlike the note branch, the history ID check ends the iteration at
                            ' once, so none of the memo rules below apply to it.
                            If fd Is Nothing And c.DataMember.ToUpper = "HISTORY HISTORYID" Then
                                c.Tag = New FieldDescriptor("HISTORY", "HISTORYID", RecordType.Company, FieldDataType.Numeric)
                                Continue For
                            End If


                            If Not fd Is Nothing Then
                                c.Tag = fd
                                If fd.ACTFieldType = FieldDataType.Memo Then
                                    c.FormatString = "Memo"
                                    c.HasValueList = False
                                End If
                                If fd.ACTFieldType = FieldDataType.Binary Then
                                    c.FormatString = "Picture"
                                    c.ButtonStyle = ButtonStyle.NoButton
                                    c.BoundMode = ColumnBoundMode.Bound
                                End If
                                ' With a descriptor, "HISTORY DETAILS" is forced to memo. Without
                                ' one, "HISTORY NOTE" is forced to memo instead. History columns
                                ' are never hidden.
                                If c.DataMember.ToUpper = "HISTORY DETAILS".ToUpper Then
                                    c.FormatString = "Memo"
                                    c.HasValueList = False
                                End If

                            Else

                                If c.DataMember.ToUpper = "HISTORY NOTE".ToUpper Then
                                    c.FormatString = "Memo"
                                    c.HasValueList = False
                                End If
                            End If


                        ElseIf c.DataMember.ToUpper.StartsWith("ACTIVITY ") Or c.DataMember.ToUpper.StartsWith("TBL_ACTIVITY ") Then
                            '' Get Activity field Descriptor
                            '' Gets the FieldDescriptor objects that represent user-editable, visible fields
                            '' from the schema for the Activity table if there is a match
                            If c.DataMember.StartsWith("TBL_ACTIVITY ") Then
                                ' This rewrite is case-sensitive, so only an upper-case
                                ' "TBL_ACTIVITY " prefix is renamed to "ACTIVITY ". The Key is
                                ' renamed separately because it may carry the old prefix even when
                                ' DataMember does not.
                                c.DataMember = c.DataMember.Replace("TBL_ACTIVITY ", "ACTIVITY ")
                            End If

                            If c.Key.StartsWith("TBL_ACTIVITY ") Then
                                c.Key = c.Key.Replace("TBL_ACTIVITY ", "ACTIVITY ")
                            End If

                            ' Tag is typed Object, so reading ACTFieldType on it is late-bound. A
                            ' Tag without that member throws, and the per-column handler logs it.
                            ' Activity columns without a descriptor stay visible.
                            c.Tag = Gallanex.Common.Classes.Activities.GetActivityFieldDescriptorByANY(HostFramework, c.DataMember)

                            If Not c.Tag Is Nothing Then

                                If c.Tag.ACTFieldType = FieldDataType.Memo Then
                                    c.FormatString = "Memo"
                                    c.HasValueList = False
                                End If
                                If c.Tag.ACTFieldType = FieldDataType.Binary Then
                                    c.FormatString = "Picture"
                                    c.ButtonStyle = ButtonStyle.NoButton
                                    c.BoundMode = ColumnBoundMode.Bound
                                End If
                            End If

                        ElseIf c.DataMember.ToUpper.StartsWith("TOOLKITEXTENDED_ACTV") Then

                            Try
                                Dim dem As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                                ' The extended-activity manager is fetched again for every
                                ' matching column; when it is Nothing, the column is left
                                ' untouched.
                                dem = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)

                                If Not dem Is Nothing Then
                                    '' Get FieldDescriptor objects

                                    c.Tag = CustomSubEntity.GetFieldDescriptorByANYString(c.DataMember, dem)

                                    ''Handle missing Entity Manager key
                                    If c.Tag Is Nothing And c.DataMember.ToUpper = dem.ManagedEntity.Name.ToUpper & " " & dem.ManagedEntity.Name.ToUpper & "ID" Then
                                        ' The key column is the entity name twice plus "ID". For
                                        ' an entity named "Task" that is "TASK TASKID". It gets a
                                        ' numeric descriptor with record type 9999, and the rest
                                        ' of the loop body is skipped.
                                        c.Tag = New FieldDescriptor(c.DataMember.ToUpper, c.DataMember.ToUpper, 9999, FieldDataType.Numeric)
                                        Continue For

                                    ElseIf Not c.Tag Is Nothing Then
                                        If c.Tag.ACTFieldType = FieldDataType.Memo Then
                                            c.FormatString = "Memo"
                                            c.HasValueList = False
                                        End If

                                        If c.Tag.ACTFieldType = FieldDataType.Binary Then
                                            c.FormatString = "Picture"
                                            c.ButtonStyle = ButtonStyle.NoButton
                                            c.BoundMode = ColumnBoundMode.Bound
                                        End If

                                    Else
                                        c.Visible = False
                                    End If

                                End If


                            Catch ex As Exception
                                ' This handler catches failures of the manager fetch and the
                                ' lookup, so they are logged under their own label instead of the
                                ' per-column one.
                                LogError.Write(ex, "Load FieldDesriptor into Tags:EntityManager")
                            End Try


                        ElseIf c.DataMember.ToUpper.StartsWith(sCustEntity & " ") Then

                            ' The caller's EntityManager is used directly here. The key-column
                            ' rule matches the entity-name-plus-"ID" form shown above, compared in
                            ' upper case.
                            Try

                                '' Get FieldDescriptor objects


                                c.Tag = CustomSubEntity.GetFieldDescriptorByANYString(c.DataMember, EntityManager)

                                ''Handle missing Entity Manager key
                                If c.Tag Is Nothing And c.DataMember.ToUpper = sCustEntity.ToUpper & " " & sCustEntity.ToUpper & "ID" Then
                                    c.Tag = New FieldDescriptor(c.DataMember.ToUpper, c.DataMember.ToUpper, 9999, FieldDataType.Numeric)
                                    Continue For

                                ElseIf Not c.Tag Is Nothing Then
                                    If c.Tag.ACTFieldType = FieldDataType.Memo Then
                                        c.FormatString = "Memo"
                                        c.HasValueList = False
                                    End If

                                    If c.Tag.ACTFieldType = FieldDataType.Binary Then
                                        c.FormatString = "Picture"
                                        c.ButtonStyle = ButtonStyle.NoButton
                                        c.BoundMode = ColumnBoundMode.Bound
                                    End If

                                Else
                                    c.Visible = False
                                End If

                            Catch ex As Exception
                                LogError.Write(ex, "Load FieldDesriptor into Tags:EntityManager")
                            End Try
                        Else

                            ' Any other prefix is treated as the name of a custom entity. The text
                            ' before the first space selects the manager; for example, "PROJECT
                            ' NAME" gives "PROJECT", and a member with no space is used whole.
                            Dim eKey As String

                            Try

                                If c.DataMember.Contains(" ") Then
                                    eKey = c.DataMember.Substring(0, c.DataMember.ToString.IndexOf(" "))
                                Else
                                    eKey = c.DataMember
                                End If

                                Dim EntityManagerParent As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, eKey.ToString)


                                ' When no manager exists for that key, the column is left as
                                ' loaded: visible, and with its Tag unchanged.
                                If Not EntityManagerParent Is Nothing Then
                                    '' Get FieldDescriptor objects


                                    c.Tag = CustomSubEntity.GetFieldDescriptorByANYString(c.DataMember, EntityManagerParent)


                                    If Not c.Tag Is Nothing Then
                                        If c.Tag.ACTFieldType = FieldDataType.Memo Then
                                            c.FormatString = "Memo"
                                            c.HasValueList = False
                                        End If

                                        If c.Tag.ACTFieldType = FieldDataType.Binary Then
                                            c.FormatString = "Picture"
                                            c.ButtonStyle = ButtonStyle.NoButton
                                            c.BoundMode = ColumnBoundMode.Bound
                                        End If

                                    Else
                                        c.Visible = False
                                    End If

                                End If

                            Catch ex As Exception
                                LogError.Write(ex, "Load FieldDesriptor into Tags:ParentEntityManager")
                            End Try


                        End If


                    Catch ex As Exception
                        LogError.Write(ex, "Load FieldDesriptor into Tags")
                    End Try
                Next

            End If
        Catch ex As Exception

            ' Exceptions outside the inner handlers, such as from the logged-on check or from
            ' enumerating the columns, end the method here and are logged.
            LogError.Write(ex, "GridExLoadLayouts:FileStream")
        End Try
    End Sub

End Class
