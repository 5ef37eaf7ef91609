' Shows a dialog where the user sets up a clock: its style (analog, digital or both), where it
' shows (contact local, world or a field), its back colour, whether seconds show, and which date
' field of one table it uses. The constructor stores the host framework and table, sets each
' control from the codes passed in, and for custom tables gets the entity manager before
' PopulateFields fills the list with date fields. The Load handler then reselects the field passed
' in. The caller reads the result through the Get properties once the dialog closes with OK. The
' New button adds a date field to the table and reloads the list.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Objects
Imports Act.Framework.CustomEntities
Imports Act.Shared.Utils.ConvertUtils
Imports Gallanex.Common.Utilities.Controls
Imports Act.Framework.Database
Imports Act.Framework
Imports Gallanex.Common.Classes.CustomControls.BaseControlClock

Public Class wzdSelectClockValues
    Inherits CustomControls.FormGallanex

    ''' <summary>
    ''' Where the Clock will display
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum DisplayType
        ''' <summary>
        ''' These members are not used by GetClockDisplayType, which returns
        ''' BaseControlClock.DisplayType instead.
        ''' </summary>
        Contact
        World
        Field
    End Enum

    Public ReadOnly Property GetShowSeconds() As Boolean
        Get
            Return chkShowSeconds.Checked
        End Get
    End Property

    Public ReadOnly Property GetFieldName() As String
        Get
            ' Returns an empty string when nothing is selected, for example when the table has no
            ' date fields.
            If lstFields.SelectedItem Is Nothing Then Return ""
            ' Each item is an ObjectNamed built with the field's display name as both name and
            ' value, so this returns the display name.
            Return lstFields.SelectedItem.Value.ToString
        End Get
    End Property
    Public ReadOnly Property GetColumnName() As String
        Get
            ' Reads the same selected item's Value as GetFieldName, so the two always return the
            ' same text.
            If lstFields.SelectedItem Is Nothing Then Return ""
            Return lstFields.SelectedItem.Value.ToString
        End Get
    End Property

    Public ReadOnly Property GetActField() As String
        Get
            If lstFields.SelectedItem Is Nothing Then Return ""
            ' Uses the item's ToString text rather than its Value.
            Return lstFields.SelectedItem.ToString
        End Get
    End Property
    Public ReadOnly Property GetClockStyle() As Styles
        Get

            ' The indexes follow the order the constructor adds the items: 0 Analog, 1 Digital, 2
            ' Both. No selection (-1) falls back to Analog.
            Select Case cboClockStyle.SelectedIndex
                Case 0
                    Return Styles.Analog
                Case 1
                    Return Styles.Digital
                Case 2
                    Return Styles.Both
                Case Else
                    Return Styles.Analog
            End Select

        End Get
    End Property
    Public ReadOnly Property GetClockDisplayType() As CustomControls.BaseControlClock.DisplayType
        Get

            ' Contact local is also the fallback when no radio button is checked.
            If uiRadLocal.Checked Then
                Return CustomControls.BaseControlClock.DisplayType.ContactLocal
            ElseIf uiRadWorld.Checked Then
                Return CustomControls.BaseControlClock.DisplayType.World
            ElseIf uiRadField.Checked Then
                Return CustomControls.BaseControlClock.DisplayType.Field
            Else
                Return CustomControls.BaseControlClock.DisplayType.ContactLocal
            End If

        End Get
    End Property

    Public ReadOnly Property GetSelectedColor() As Color
        Get
            Return edtBackColor.Color
        End Get

    End Property
#Region "Properties"
    ''' <summary>
    ''' Source of field descriptors for the standard tables, and passed on when new fields are
    ''' added.
    ''' </summary>
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Entity name from the caller, used only to look up the entity manager for custom tables.
    ''' </summary>
    Private CustomTableName As String = String.Empty
    ''' <summary>
    ''' The currently configured field; the Load handler uses it to reselect the matching list item.
    ''' </summary>
    Private FieldName As String = String.Empty
    ''' <summary>
    ''' Set only for TBL_CUSTOM and Nothing otherwise. uiBtnNew_Click_1 tests this to choose between
    ''' adding a sub-entity field and adding a standard record field.
    ''' </summary>
    Private EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private TableName As ACTData.ACTTableName
#End Region

#Region "Construction"

    ''' <summary>
    ''' sDisplayType takes "Local", "World" or "Field", and sclockstyle takes "0", "1" or "2"; any
    ''' other value gives the local, analog defaults.
    ''' </summary>
    Public Sub New(ByVal hostFramework As ActFramework, ByVal tableName As ACTData.ACTTableName, ByVal entityName As String, ByVal fieldName As String, ByVal sDisplayType As String, ByVal sclockstyle As String, ByVal bckColor As Color, ByVal lShowSeconds As Boolean)
        ' This call is required by the Windows Form Designer.
        MyBase.New()
        InitializeComponent()
        Me.HostFramework = hostFramework
        Me.TableName = tableName
        Me.CustomTableName = entityName
        Me.FieldName = fieldName
        ' Errors in this block are logged and construction goes on, so PopulateFields still runs
        ' afterwards.
        Try

            Dim bInstalled As Boolean = False
            ' if the geocoding fields are not installed show the warning.
            bInstalled = ACTData.IsGeocodingFieldsInstalledContact(hostFramework, False)
            ' The warning labels stay hidden only if the geocoding fields exist for both contacts
            ' and companies. For example, contact installed but company not gives True And False,
            ' so both labels show.
            bInstalled = bInstalled And ACTData.IsGeocodingFieldsInstalledCompany(hostFramework, False)
            lblGeoCodeheader.Visible = Not bInstalled
            lblGeoCodeheader2.Visible = Not bInstalled

            ' The order of these Adds sets the indexes that GetClockStyle maps back, so change
            ' both together.
            cboClockStyle.Items.Clear()
            cboClockStyle.Items.Add("Analog")
            cboClockStyle.Items.Add("Digital")
            cboClockStyle.Items.Add("Both")
            ' For example, "2" selects index 2 and GetClockStyle later returns Styles.Both, while
            ' "" or "3" selects Analog.
            If sclockstyle = "0" Then
                cboClockStyle.SelectedIndex = 0
            ElseIf sclockstyle = "1" Then
                cboClockStyle.SelectedIndex = 1
            ElseIf sclockstyle = "2" Then
                cboClockStyle.SelectedIndex = 2
            Else
                cboClockStyle.SelectedIndex = 0
            End If

            If sDisplayType = "Local" Then
                uiRadLocal.Checked = True
            ElseIf sDisplayType = "World" Then
                uiRadWorld.Checked = True
            ElseIf sDisplayType = "Field" Then
                uiRadField.Checked = True
            Else
                uiRadLocal.Checked = True
            End If

            edtBackColor.Color = bckColor

            chkShowSeconds.Checked = lShowSeconds

            ' PopulateFields dereferences EntityManager in its TBL_CUSTOM branch, so it must be
            ' set before the call below.
            If Me.TableName = ACTData.ACTTableName.TBL_CUSTOM Then
                Me.EntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, Me.CustomTableName)
            End If

            ' Lets typing in the list jump to the first item whose text matches.
            CType(lstFields, DevExpress.XtraEditors.ListBoxControl).IncrementalSearch = True

        Catch ex As Exception
            LogError.Write(ex, "wzdSelectClockValues:New")
        End Try

        ' Called outside the Try, because PopulateFields reports its own failures in a message
        ' box.
        PopulateFields()
    End Sub
#End Region

    Private Sub lstCustomTables_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Setting OK makes ShowDialog report acceptance to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub PopulateFields()
        Try
            ' Clearing first stops entries from repeating when the list is reloaded after a field
            ' is added.
            lstFields.Items.Clear()
            ' set lstbox to display ObjectNamed name and to return ObjectNamed.Value
            lstFields.DisplayMember = "Value" ' this is the ObjectNamed member property
            lstFields.ValueMember = "Value" ' this is the ObjectNamed member property

            Select Case Me.TableName
                Case ACTData.ACTTableName.TBL_CONTACT
                    For Each FieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor In Me.HostFramework.Contacts.GetFieldDescriptors
                        ' Only fields whose ACT type is Date are offered, here and in each branch
                        ' below.
                        If FieldDescriptor.ACTFieldType = FieldDataType.Date Then
                            lstFields.Items.Add(New ObjectNamed(FieldDescriptor.DisplayName, FieldDescriptor.DisplayName))
                        End If
                    Next

                Case ACTData.ACTTableName.TBL_COMPANY
                    For Each FieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor In Me.HostFramework.Companies.GetFieldDescriptors
                        If FieldDescriptor.ACTFieldType = FieldDataType.Date Then
                            lstFields.Items.Add(New ObjectNamed(FieldDescriptor.DisplayName, FieldDescriptor.DisplayName))
                        End If
                    Next
                Case ACTData.ACTTableName.TBL_GROUP
                    For Each FieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor In Me.HostFramework.Groups.GetFieldDescriptors
                        If FieldDescriptor.ACTFieldType = FieldDataType.Date Then
                            lstFields.Items.Add(New ObjectNamed(FieldDescriptor.DisplayName, FieldDescriptor.DisplayName))
                        End If
                    Next
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    For Each FieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor In Me.HostFramework.Opportunities.GetFieldDescriptors
                        If FieldDescriptor.ACTFieldType = FieldDataType.Date Then
                            lstFields.Items.Add(New ObjectNamed(FieldDescriptor.DisplayName, FieldDescriptor.DisplayName))
                        End If
                    Next

                Case ACTData.ACTTableName.TBL_CUSTOM
                    Dim CustomEntityDescriptor As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityManager.ManagedEntity.Name)

                    ' Custom tables list the manager's mutable field descriptors instead of a
                    ' framework collection.
                    For Each MutableFieldDescriptor As MutableEntities.MutableEntityFieldDescriptor In Me.EntityManager.GetMutableEntityFieldDescriptors
                        If MutableFieldDescriptor.ACTFieldType = FieldDataType.Date Then
                            lstFields.Items.Add(New ObjectNamed(MutableFieldDescriptor.DisplayName, MutableFieldDescriptor.DisplayName))
                        End If
                    Next
                ' Activity tables add no items, so the list stays empty.
                Case ACTData.ACTTableName.TBL_ACTIVITY

            End Select

            ' After sorting, the first item is selected so the getters return a field by default.
            ' The Load handler replaces this selection when the stored field is found.
            lstFields.SortOrder = SortOrder.Ascending
            lstFields.SelectedIndex = 0

        Catch ex As Exception
            ' Load failures are shown to the user, not logged.
            MessageBox.Show(ex.Message, "PopulateFields", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Property FieldDescriptor() As FieldDescriptor

    Private Sub lstFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
    ''' <summary>
    ''' Selected the Field and Window will close
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ListBoxFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFields.DoubleClick
        ' A double-click on the list accepts the current field and closes the dialog with OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub lstFields_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstFields.KeyUp
    End Sub
    ''' <summary>
    ''' Runs after the constructor, so the list is already filled when this search happens.
    ''' </summary>
    Private Sub wzdSelectCustomField_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' search for the selected field
            For Each objname As Utilities.Objects.ObjectNamed In lstFields.Items
                ' Matches on Name, which holds the display name. If nothing matches, the first
                ' sorted item chosen by PopulateFields stays selected.
                If objname.Name = FieldName Then
                    lstFields.SelectedItem = objname
                    Exit For
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "wzdSelectCustomField_Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub uiBtnNew_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnNew.Click
        Try
            ' A non-Nothing manager means the table is custom, so the field is added as a
            ' sub-entity field.
            If Not Me.EntityManager Is Nothing Then
                'create a new subentity with that type
                Dim CustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
                CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityManager.ManagedEntity.Name)
                ' Adds a Date field with an empty name. The list is reloaded only when a
                ' descriptor comes back.
                Dim CustomSubEntityGallanex As Act.Framework.Database.FieldDescriptor = CustomSubEntity.SubEntityFieldAdd(Me.HostFramework, CustomEntityDescriptor, Act.Framework.Database.FieldDataType.Date, "", Me.TableName)
                If Not CustomSubEntityGallanex Is Nothing Then
                    PopulateFields()
                End If
            Else

                ' Standard tables add a field for the matching record type. Activity does nothing,
                ' and any other table shows "Not supported.".
                Select Case Me.TableName
                    Case ACTData.ACTTableName.TBL_CONTACT
                        ACTAPPFunctions.AddField(Me.HostFramework, Act.Framework.RecordType.Contact)
                    Case ACTData.ACTTableName.TBL_ACTIVITY

                    Case ACTData.ACTTableName.TBL_OPPORTUNITY
                        ACTAPPFunctions.AddField(Me.HostFramework, Act.Framework.RecordType.Opportunity)
                    Case ACTData.ACTTableName.TBL_COMPANY
                        ACTAPPFunctions.AddField(Me.HostFramework, Act.Framework.RecordType.Company)
                    Case ACTData.ACTTableName.TBL_GROUP
                        ACTAPPFunctions.AddField(Me.HostFramework, Act.Framework.RecordType.Group)
                    Case Else
                        MessageBox.Show("Not supported.", "PopulateFields", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
                ' Reloads whatever the branch did, so a newly added date field appears in the
                ' list.
                PopulateFields()
            End If
        Catch ex As Exception
            ' Errors are only logged here, so the user sees no message when adding a field fails.
            LogError.Write(ex, "FieldNew")
        End Try
    End Sub


End Class
