' A modal picker that lists the fields of one table and returns the chosen field through
' GetFieldName. The constructor stores the host framework, table name, preferred field name and
' wanted data type, then fills the list at once. For CONTACT, COMPANY, GROUP and OPPORTUNITY it
' lists the framework's field descriptors; for any other name it lists the custom sub-entity's
' fields, filtered by the wanted type. OK or a double-click on the list closes with
' DialogResult.OK, and the New button adds a field and rebuilds the list.
Imports Act.Framework.ComponentModel
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes.DataTransferDefinition
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Objects

Public Class frmSelectCustomField

  ''' <summary>
  ''' Gives the selected item's value, not its shown text, because PopulateFields sets ValueMember
  ''' to "Value".
  ''' </summary>
  Public ReadOnly Property GetFieldName() As String
    Get
      ' Empty unless an item is selected. An empty list leaves SelectedIndex at -1 and
      ' SelectedItem at Nothing.
      If lstFields.SelectedItem Is Nothing Then Return String.Empty
      Return lstFields.SelectedItem.value.ToString()
    End Get
  End Property
  Private HostFramework As Act.Framework.ActFramework
  Private CustomTableName As String = String.Empty
  Private FieldName As String = String.Empty
  Private EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
  ''' <summary>
  ''' The data type the caller wants; it only narrows the list for custom tables, not for the four
  ''' built-in ones.
  ''' </summary>
  Private gFieldDataType As FieldDataType

  Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal FieldDataType As Act.Framework.Database.FieldDataType, ByVal CustomTableName As String, ByVal FieldName As String)
    MyBase.New()
    InitializeComponent()
    ' All fields are set before PopulateFields runs, because it reads CustomTableName, FieldName,
    ' gFieldDataType and EntityManager.
    Me.HostFramework = HostFramework
    Me.CustomTableName = CustomTableName
    Me.FieldName = FieldName
    Me.gFieldDataType = FieldDataType
    ' Fetched for every table name, but only the Case Else branch and the New button use it.
    Me.EntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, Me.CustomTableName)
    Call PopulateFields()
  End Sub

  Private Sub lstCustomTables_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Me.DialogResult = Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

  Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
    Me.DialogResult = Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

  ''' <summary>
  ''' Rebuilds the list from scratch, so calling it again after a field is added does not duplicate
  ''' entries.
  ''' </summary>
  Private Sub PopulateFields()
    Try
      lstFields.Items.Clear()
      lstFields.DisplayMember = "Name"
      lstFields.ValueMember = "Value"

      ' The match is exact and case-sensitive, so "Contact" falls to Case Else and is treated as a
      ' custom table.
      Select Case CustomTableName
        Case "CONTACT"
          ' Built-in tables list every field of these eight types, whatever gFieldDataType asks
          ' for.
          For Each dbf As DBFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
            If dbf.ACTFieldType = DataType.Char Or _
                dbf.ACTFieldType = DataType.Memo Or _
                dbf.ACTFieldType = DataType.Long Or _
                dbf.ACTFieldType = DataType.Logic Or _
                dbf.ACTFieldType = DataType.Date Or _
                dbf.ACTFieldType = DataType.Numeric Or _
                dbf.ACTFieldType = DataType.Duration Or _
                dbf.ACTFieldType = DataType.RecurringEvents Then
              lstFields.Items.Add(New ObjectNamed(dbf, dbf.DisplayName))
            End If
          Next
        Case "COMPANY"
          For Each dbf As DBFieldDescriptor In HostFramework.Companies.GetFieldDescriptors
            If dbf.ACTFieldType = DataType.Char Or _
                dbf.ACTFieldType = DataType.Memo Or _
                dbf.ACTFieldType = DataType.Long Or _
                dbf.ACTFieldType = DataType.Logic Or _
                dbf.ACTFieldType = DataType.Date Or _
                dbf.ACTFieldType = DataType.Numeric Or _
                dbf.ACTFieldType = DataType.Duration Or _
                dbf.ACTFieldType = DataType.RecurringEvents Then
              lstFields.Items.Add(New ObjectNamed(dbf, dbf.DisplayName))
            End If
          Next
        Case "GROUP"
          For Each dbf As DBFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
            If dbf.ACTFieldType = DataType.Char Or _
                dbf.ACTFieldType = DataType.Memo Or _
                dbf.ACTFieldType = DataType.Long Or _
                dbf.ACTFieldType = DataType.Logic Or _
                dbf.ACTFieldType = DataType.Date Or _
                dbf.ACTFieldType = DataType.Numeric Or _
                dbf.ACTFieldType = DataType.Duration Or _
                dbf.ACTFieldType = DataType.RecurringEvents Then
              lstFields.Items.Add(New ObjectNamed(dbf, dbf.DisplayName))
            End If
          Next
        Case "OPPORTUNITY"
          For Each dbf As DBFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
            If dbf.ACTFieldType = DataType.Char Or _
                dbf.ACTFieldType = DataType.Memo Or _
                dbf.ACTFieldType = DataType.Long Or _
                dbf.ACTFieldType = DataType.Logic Or _
                dbf.ACTFieldType = DataType.Date Or _
                dbf.ACTFieldType = DataType.Numeric Or _
                dbf.ACTFieldType = DataType.Duration Or _
                dbf.ACTFieldType = DataType.RecurringEvents Then
              lstFields.Items.Add(New ObjectNamed(dbf, dbf.DisplayName))
            End If
          Next
        Case Else
          ' If no manager was found, the list stays empty and GetFieldName returns an empty
          ' string.
          If Not EntityManager Is Nothing Then
            For Each dbf As CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors()
              ' Fields without an alias are skipped. The upper-case compare hides these system
              ' aliases in any letter case, for example "colorinlist".
              If Not dbf.Alias Is Nothing Then
                Select Case dbf.Alias.ToUpper
                  Case "ColorInList".ToUpper
                  Case "PositionInList".ToUpper
                  Case "ChildEntityID".ToUpper
                  Case "ChildEntityName".ToUpper
                  Case "ParentEntityID".ToUpper
                  Case "ParentEntityName".ToUpper
                  Case "Last Edited By".ToUpper
                  Case "Record Creator".ToUpper
                  Case "Record Manager".ToUpper
                  Case Else
                    Select Case gFieldDataType
                      ' Asking for RecurringEvents lists nothing, because this case adds no items.
                      Case DataType.RecurringEvents
                      Case DataType.Date
                        If dbf.ACTFieldType = DataType.Date Then
                          lstFields.Items.Add(New ObjectNamed(dbf, dbf.DisplayName))
                        End If
                      Case DataType.Duration
                        If dbf.ACTFieldType = DataType.Duration Then
                          lstFields.Items.Add(New ObjectNamed(dbf, dbf.DisplayName))
                        End If
                      Case DataType.Numeric
                        If dbf.ACTFieldType = DataType.Numeric Then
                          lstFields.Items.Add(New ObjectNamed(dbf, dbf.DisplayName))
                        End If
                      ' Values 10 and 12 are accepted interchangeably: asking for either lists
                      ' fields of both types.
                      Case CType(10, FieldDataType), CType(12, FieldDataType)
                        If dbf.ACTFieldType = CType(10, FieldDataType) Or _
                              dbf.ACTFieldType = CType(12, FieldDataType) Then
                          lstFields.Items.Add(New ObjectNamed(dbf, dbf.DisplayName))
                        End If
                      Case CType(14, FieldDataType)
                        If dbf.ACTFieldType = CType(14, FieldDataType) Then
                          lstFields.Items.Add(New ObjectNamed(dbf, dbf.DisplayName))
                        End If
                      ' Any other requested type lists Char, Memo, Long and Logic fields.
                      Case Else
                        If dbf.ACTFieldType = DataType.Char Or _
                              dbf.ACTFieldType = DataType.Memo Or _
                              dbf.ACTFieldType = DataType.Long Or _
                              dbf.ACTFieldType = DataType.Logic Then
                          lstFields.Items.Add(New ObjectNamed(dbf, dbf.DisplayName))
                        End If
                    End Select
                End Select
              End If
            Next
          End If
      End Select

      ' Sorting comes before the search below, so the index found matches the item's sorted
      ' position.
      lstFields.Sorted = True

      ' A non-zero count converts to True, so this block runs only when at least one item was
      ' added.
      If lstFields.Items.Count Then
        Dim count As Integer = 0
        For Each nom As ObjectNamed In lstFields.Items
          ' The first item whose Name equals the preferred field name is selected. If none
          ' matches, for example FieldName "Phone" against five other fields, the loop ends with
          ' SelectedIndex still -1 and the first item is picked.
          If nom.Name = FieldName Then
            lstFields.SelectedIndex = count
            Exit For
          End If
          count += 1
        Next
        If lstFields.SelectedIndex = -1 Then lstFields.SelectedIndex = 0
      End If
    Catch ex As Exception
      ' Errors are shown to the user, and the list keeps whatever items were added before the
      ' failure.
      MessageBox.Show(ex.Message, "frmSelectCustomField:lstFields", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try

  End Sub


  Private Sub lstFields_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFields.DoubleClick
    Me.DialogResult = Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub


  Private Sub uiBtnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnNew.Click
    Try
      ' A result of Nothing means no field was added, so the list is left as it is. Otherwise the
      ' rebuild selects FieldName again or falls back to the first item, not the new field.
      If Not CustomSubEntity.SubEntityFieldAdd(HostFramework, EntityManager) Is Nothing Then
        Call PopulateFields()
      End If
    Catch ex As Exception
      ' Errors here are only logged, not shown to the user.
      LogError.Write(ex, "FieldNew")
    End Try
  End Sub

End Class
