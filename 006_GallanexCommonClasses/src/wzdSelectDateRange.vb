' Shows a dialog for picking a start date field, an end date field and an optional duration field
' from one record table: contacts, companies, groups, opportunities, opportunity products or a
' custom sub-entity. The constructor stores the framework, table and preselected field names, gets
' the entity manager for custom tables, then calls PopulateFields. PopulateFields fills the three
' combos and restores the preselected names. OK checks the start and end choices before closing
' with DialogResult.OK, after which the caller reads them through the three Get properties. New
' adds a field through the host and then calls PopulateFields again.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Objects

Public Class wzdSelectDateRange
    ' Try to create a Form to select a date Range. Go to Campaign use Case that is where I need to use on


    '-----------------------
    ' ACT 
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Entity name for CustomSubEntity.GetEntityManager, used only when the table is custom or
    ''' custom parent.
    ''' </summary>
    Private CustomTableName As String = String.Empty
    ''' <summary>
    ''' The three preselected names are compared with item values, which are field display names,
    ''' each time PopulateFields runs.
    ''' </summary>
    Private FieldStart As String = String.Empty
    Private FieldEnd As String = String.Empty
    Private FieldDuration As String = String.Empty
    ''' <summary>
    ''' Nothing unless the table is custom; whether it is set decides which path New Field takes.
    ''' </summary>
    Private EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private isShowLabel As Boolean = False
    ' ACT TABLE
    Dim TableName As ACTData.ACTTableName
    '-----------------------
    ' Preferences
    Private _preferences As Preferences_Impact
    Private ShowDescriptionFields As Boolean = False
    Private FieldNameDescription As String = String.Empty
    '------------------------------
    Private Property Preferences() As Preferences_Impact
        Get
            ' Built lazily on the first read while the field is Nothing, including when the
            ' constructor was handed Nothing. When logged on it uses the workgroup path and
            ' database name; otherwise it uses an empty path and "_Startup".
            If _preferences Is Nothing Then
                Dim prefGallanexPath As String = String.Empty
                Dim fileName As String = "_Startup"
                If Me.HostFramework.IsLoggedOn Then
                    prefGallanexPath = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                    fileName = Me.HostFramework.CurrentDatabase
                End If
                Me._preferences = New Preferences_Impact(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", prefGallanexPath, fileName)
                Me._preferences.CurrentDatabaseName = fileName
            End If
            Return _preferences
        End Get
        Set(ByVal value As Preferences_Impact)
            _preferences = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the stored display name of the chosen field, or "" when nothing is selected, which
    ''' OK treats as blank.
    ''' </summary>
    Public ReadOnly Property GetFieldStart() As String
        Get
            If cboStart.SelectedItem Is Nothing Then
                Return ""
            Else
                Return cboStart.SelectedItem.Value.ToString
            End If

        End Get
    End Property
    Public ReadOnly Property GetFieldEnd() As String
        Get
            If cboEnd.SelectedItem Is Nothing Then
                Return ""
            Else
                Return cboEnd.SelectedItem.Value.ToString
            End If

        End Get
    End Property
    Public ReadOnly Property GetFieldDuration() As String
        Get
            If cboDuration.SelectedItem Is Nothing Then
                Return ""
            Else
                Return cboDuration.SelectedItem.Value.ToString
            End If
        End Get
    End Property
    ''' <summary>
    ''' InitializeComponent must run first so the combos exist, and the entity manager must be set
    ''' before PopulateFields reads it.
    ''' </summary>
    Public Sub New(hostFramework As Act.Framework.ActFramework, preferences As Preferences_Impact, tableName As ACTData.ACTTableName, entityName As String, fieldName1 As String, fieldName2 As String, fieldDuration As String)
        Me.InitializeComponent()
        Me.HostFramework = hostFramework
        Me.Preferences = preferences
        Me.TableName = tableName
        Me.CustomTableName = entityName
        Me.FieldStart = fieldName1
        Me.FieldEnd = fieldName2
        Me.FieldDuration = fieldDuration
        ' A custom table, as a child or as the parent, gets its manager, which the custom branch
        ' and New Field use.
        If Me.TableName = ACTData.ACTTableName.TBL_CUSTOM Or Me.TableName = ACTData.ACTTableName.TBL_CUSTOMPARENT Then
            EntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, Me.CustomTableName)
        End If
        PopulateFields()

    End Sub
    Private Sub PopulateFields()
        Try

            ' Clearing first lets New Field call this again without duplicating items.
            cboStart.Items.Clear()
            ' Every item stores the display name as both name and value, so the different display
            ' members show the same text.
            cboStart.DisplayMember = "Value"
            cboStart.ValueMember = "Value"
            cboEnd.Items.Clear()
            cboEnd.DisplayMember = "Name"
            cboEnd.ValueMember = "Value"
            cboDuration.Items.Clear()
            cboDuration.DisplayMember = "Name"
            cboDuration.ValueMember = "Value"
            ' Activity, note, history, attachment and association tables add nothing. Both lists
            ' then stay empty, Start and End both read "", and OK reports that they are the same
            ' field.
            Select Case Me.TableName
                Case ACTData.ACTTableName.TBL_ACTIVITY
                Case ACTData.ACTTableName.TBL_CONTACT
                    ' Each date field descriptor is added to both the start and end lists; only
                    ' custom tables fill the duration list.
                    For Each field As Act.Framework.ComponentModel.DBFieldDescriptor In Me.HostFramework.Contacts.GetFieldDescriptors(ACTData.aFieldArray(Act.Framework.Database.FieldDataType.Date))
                        cboStart.Items.Add(New ObjectNamed(field.DisplayName, field.DisplayName))
                        cboEnd.Items.Add(New ObjectNamed(field.DisplayName, field.DisplayName))
                    Next
                Case ACTData.ACTTableName.TBL_COMPANY
                    For Each field As Act.Framework.ComponentModel.DBFieldDescriptor In Me.HostFramework.Companies.GetFieldDescriptors(ACTData.aFieldArray(Act.Framework.Database.FieldDataType.Date))
                        cboStart.Items.Add(New ObjectNamed(field.DisplayName, field.DisplayName))
                        cboEnd.Items.Add(New ObjectNamed(field.DisplayName, field.DisplayName))
                    Next
                Case ACTData.ACTTableName.TBL_GROUP
                    For Each field As Act.Framework.ComponentModel.DBFieldDescriptor In Me.HostFramework.Groups.GetFieldDescriptors(ACTData.aFieldArray(Act.Framework.Database.FieldDataType.Date))
                        cboStart.Items.Add(New ObjectNamed(field.DisplayName, field.DisplayName))
                        cboEnd.Items.Add(New ObjectNamed(field.DisplayName, field.DisplayName))
                    Next
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    For Each field As Act.Framework.ComponentModel.DBFieldDescriptor In Me.HostFramework.Opportunities.GetFieldDescriptors(ACTData.aFieldArray(Act.Framework.Database.FieldDataType.Date))
                        cboStart.Items.Add(New ObjectNamed(field.DisplayName, field.DisplayName))
                        cboEnd.Items.Add(New ObjectNamed(field.DisplayName, field.DisplayName))
                    Next
                Case ACTData.ACTTableName.TBL_PRODUCTS
                    For Each field As Act.Framework.ComponentModel.DBFieldDescriptor In Me.HostFramework.Products.OpportunityProductManager.GetFieldDescriptors(ACTData.aFieldArray(Act.Framework.Database.FieldDataType.Date))
                        cboStart.Items.Add(New ObjectNamed(field.DisplayName, field.DisplayName))
                        cboEnd.Items.Add(New ObjectNamed(field.DisplayName, field.DisplayName))
                    Next
                Case ACTData.ACTTableName.TBL_CUSTOM, ACTData.ACTTableName.TBL_CUSTOMPARENT
                    If Me.EntityManager IsNot Nothing Then

                        For Each field As Act.Framework.ComponentModel.DBFieldDescriptor In Me.EntityManager.GetFieldDescriptors(ACTData.aFieldArray(Act.Framework.Database.FieldDataType.Date))
                            ' Custom descriptors are checked again one by one: writable dates go
                            ' to start and end, and writable durations go to duration unless their
                            ' name is one of the listed system fields.
                            If field.ACTFieldType = Act.Framework.Database.FieldDataType.Date And Not field.IsReadOnly Then
                                cboStart.Items.Add(New ObjectNamed(field.DisplayName, field.DisplayName))
                                cboEnd.Items.Add(New ObjectNamed(field.DisplayName, field.DisplayName))
                            ElseIf field.ACTFieldType = Act.Framework.Database.FieldDataType.Duration And Not field.IsReadOnly Then
                                Select Case field.DisplayName
                                    Case "PositionInList", "ColorInList", "Completed"
                                    Case "ParentEntityID", "ParentEntityName", "ChildEntityID", "ChildEntityName"
                                    Case Else
                                        cboDuration.Items.Add(New ObjectNamed(field.DisplayName, field.DisplayName))
                                End Select

                            End If
                        Next

                    End If
                Case ACTData.ACTTableName.TBL_NOTE
                Case ACTData.ACTTableName.TBL_HISTORY
                Case ACTData.ACTTableName.TBL_ATTACHMENT
                Case ACTData.ACTTableName.TBL_ASSOCIATIONS
            End Select
            ' Sorting happens before the defaults below, so index 0 and index 1 refer to sorted
            ' order; the duration list is not sorted.
            cboStart.Sorted = True
            cboEnd.Sorted = True


            ' The first item whose value equals the stored name is selected.
            For Each Item As Janus.Windows.EditControls.UIComboBoxItem In cboStart.Items
                If Item.Value.ToString = Me.FieldStart Then
                    cboStart.SelectedItem = Item
                    Exit For
                End If
            Next
            ' Start falls back to the first field when no stored name matched.
            If cboStart.SelectedIndex = -1 And cboStart.Items.Count > 0 Then
                cboStart.SelectedIndex = 0
            End If
            For Each Item As Janus.Windows.EditControls.UIComboBoxItem In cboEnd.Items
                If Item.Value.ToString = Me.FieldEnd Then
                    cboEnd.SelectedItem = Item
                    Exit For
                End If
            Next
            ' End falls back to the second field, so by default start and end differ. With a
            ' single date field End stays empty, and OK reports End as blank.
            If cboEnd.SelectedIndex = -1 And cboEnd.Items.Count > 1 Then
                cboEnd.SelectedIndex = 1
            End If

            For Each Item As Janus.Windows.EditControls.UIComboBoxItem In cboDuration.Items
                If Item.Value.ToString = Me.FieldDuration Then
                    cboDuration.SelectedItem = Item
                    Exit For
                End If
            Next
            ' Duration defaults to its first item, so a duration is preselected whenever one
            ' exists. OK does not check this value.
            If cboDuration.SelectedIndex = -1 And cboDuration.Items.Count > 0 Then
                cboDuration.SelectedIndex = 0
            End If
        Catch ex As Exception
            ' The error is shown and the lists keep whatever was added before the failure.
            MessageBox.Show(ex.Message, "PopulateFields", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub uiBtnOK_Click(sender As Object, e As EventArgs) Handles uiBtnOK.Click
        ' The same-field check runs first, so when both are blank the user sees the same-field
        ' message rather than a blank message.
        If Me.GetFieldStart = Me.GetFieldEnd Then
            MessageBox.Show("Start and End CAN NOT be the same field.", "Impact")
        ElseIf Me.GetFieldStart = "" Then
            MessageBox.Show("Start DateTime CAN NOT be blank.", "Impact")
        ElseIf Me.GetFieldEnd = "" Then
            MessageBox.Show("End DateTime CAN NOT be blank.", "Impact")
        Else
            ' The caller gets OK only after all three checks pass; the duration value is never
            ' checked.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
    Private Sub uiBtnNew_Click(sender As Object, e As EventArgs) Handles uiBtnNew.Click
        Try
            ' The custom path is taken only when a custom table produced an entity manager. A
            ' custom table without one falls to Not supported below.
            If Me.EntityManager IsNot Nothing Then


                Dim entityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
                ' The descriptor is looked up by the managed entity's name, not by the name passed
                ' to the constructor.
                entityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityManager.ManagedEntity.Name)
                Dim nFld As Act.Framework.Database.FieldDescriptor
                ' Adds a Date field with an empty name; the lists are rebuilt only when a
                ' descriptor comes back.
                nFld = CustomSubEntity.SubEntityFieldAdd(HostFramework, entityDescriptor, Act.Framework.Database.FieldDataType.Date, "", Me.TableName)
                If nFld IsNot Nothing Then
                    PopulateFields()
                End If
            Else
                ' Contacts use ContactFieldAdd, while opportunities, companies and groups use
                ' AddField with their record type. Activities do nothing, and products and every
                ' other table show Not supported.
                Select Case Me.TableName
                    Case ACTData.ACTTableName.TBL_CONTACT
                        Contacts.ContactFieldAdd(HostFramework, Nothing, Act.Framework.Database.FieldDataType.Date, "")
                    Case ACTData.ACTTableName.TBL_ACTIVITY

                    Case ACTData.ACTTableName.TBL_OPPORTUNITY

                        ACTAPPFunctions.AddField(HostFramework, Act.Framework.RecordType.Opportunity)

                    Case ACTData.ACTTableName.TBL_COMPANY

                        ACTAPPFunctions.AddField(HostFramework, Act.Framework.RecordType.Company)

                    Case ACTData.ACTTableName.TBL_GROUP

                        ACTAPPFunctions.AddField(HostFramework, Act.Framework.RecordType.Group)

                    Case Else
                        MessageBox.Show("Not supported.", Me.GetType.Name & "." & System.Reflection.MethodInfo.GetCurrentMethod.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)

                End Select
                ' The lists are rebuilt even after Not supported. The selection is restored from
                ' the constructor's names, so any choice the user made since then is replaced.
                PopulateFields()
            End If

        Catch ex As Exception
            ' Any failure while adding or repopulating is shown in a message box and the dialog
            ' stays open.
            MessageBox.Show(ex.Message, "uiBtnNew_Click")
        End Try
    End Sub
End Class
