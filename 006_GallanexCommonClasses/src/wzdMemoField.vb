' Shows a list of the fields that the host framework reports for the chosen table and field data
' type. It also marks the dock button that matches the given rich text editor's current dock
' style. The constructor stores the editor, framework, table and data type, and resolves a
' custom-entity manager before it fills the list, because filling the list reads all of these.
' GetFieldName then returns the selected list item's Value.
Imports Act.Framework
Imports Act.Framework.Database
Imports Microsoft.VisualBasic.Logging
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Objects
Imports Gallanex.Common.Utilities.Extension
Imports Gallanex.Common.Classes.CustomControls

Public Class wzdMemoField

  Private HostFramework As Act.Framework.ActFramework

  Private CustomTableName As String = String.Empty
  Private FieldName As String = String.Empty

  ''' <summary>
  ''' Resolved in the constructor from the host framework and custom table name. Only the TBL_CUSTOM
  ''' branch of PopulateFields reads it, and if it is Nothing that branch adds no fields.
  ''' </summary>
  Private EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)


   ''' <summary>
   ''' Reads Value from the selected list item, so an item must be selected when this is called.
   ''' </summary>
   Public ReadOnly Property GetFieldName As String
	Get
		Return lstFields.SelectedItem.Value.ToString
	End Get
End Property

Private gFieldDataType As FieldDataType

Public Sub New(ByVal richTextBoxGallanex As RichTextBoxGallanex, _
   ByVal HostFramework As Act.Framework.ActFramework, _
   ByVal tableName As ACTData.ACTTableName,
   ByVal FieldDataType As FieldDataType,
   ByVal CustomTableName As String, _
   ByVal FieldName As String)
	InitializeComponent()
     Me.UsrRTFEditor1 = richTextBoxGallanex
     Me.HostFramework = HostFramework
     Me.CustomTableName = CustomTableName
     Me.FieldName = FieldName
     gTableName = tableName
     gFieldDataType = FieldDataType
	Me.EntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, Me.CustomTableName)
     SetProperties(Me.UsrRTFEditor1)
     pnlSelect.Visible = True
     PopulateFields(False)
End Sub


Private gTableName As ACTData.ACTTableName

''' <summary>
''' Clears the list and refills it from the descriptor source for gTableName. It then sorts the list
''' ascending and selects the first item.
''' </summary>
Private Sub PopulateFields(ByVal allFields As Boolean)
	Try
        lstFields.Items.Clear()
		lstFields.DisplayMember = "Value"
		lstFields.ValueMember = "Value"

		Select Case gTableName

			Case ACTData.ACTTableName.TBL_CONTACT
              ' Every table branch passes the same ACTData.aFieldArray(gFieldDataType) argument
              ' and adds one ObjectNamed per descriptor, built from its column name and display
              ' name.
              For Each descriptor In Me.HostFramework.Contacts.GetFieldDescriptors(ACTData.aFieldArray(gFieldDataType))
                 lstFields.Items.Add(New ObjectNamed(descriptor.ColumnName, descriptor.DisplayName))
              Next

			Case ACTData.ACTTableName.TBL_COMPANY
				For Each descriptor In Me.HostFramework.Companies.GetFieldDescriptors(ACTData.aFieldArray(gFieldDataType))
                 lstFields.Items.Add(New ObjectNamed(descriptor.ColumnName, descriptor.DisplayName))
				Next

			Case ACTData.ACTTableName.TBL_GROUP
				For Each descriptor In Me.HostFramework.Groups.GetFieldDescriptors(ACTData.aFieldArray(gFieldDataType))
                 lstFields.Items.Add(New ObjectNamed(descriptor.ColumnName, descriptor.DisplayName))
				Next

			Case ACTData.ACTTableName.TBL_OPPORTUNITY
				For Each descriptor In Me.HostFramework.Opportunities.GetFieldDescriptors(ACTData.aFieldArray(gFieldDataType))
                 lstFields.Items.Add(New ObjectNamed(descriptor.ColumnName, descriptor.DisplayName))
				Next

           Case ACTData.ACTTableName.TBL_CUSTOM
              If Not EntityManager Is Nothing Then

                 For Each descriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors(ACTData.aFieldArray(gFieldDataType))
                    ' Descriptors with no alias are skipped entirely, not listed.
                    If Not descriptor.Alias Is Nothing Then

                       ' Both sides are upper-cased, so matching ignores case. The listed system
                       ' aliases and ParentEntityName hit empty cases and are left out. For
                       ' example, an alias of "parententityname" becomes "PARENTENTITYNAME",
                       ' matches, and is not added.
                       Select Case descriptor.Alias.ToUpper
                          Case "ColorInList".ToUpper, "PositionInList".ToUpper, _
                              "ChildEntityID".ToUpper, _
                              "ChildEntityName".ToUpper, "ParentEntityID".ToUpper

                          Case "ParentEntityName".ToUpper


                          Case Else

                             lstFields.Items.Add(New ObjectNamed(descriptor.ColumnName, descriptor.DisplayName))

                       End Select
                    End If
                 Next
              End If

           ' The activity table adds no fields.
           Case ACTData.ACTTableName.TBL_ACTIVITY

        End Select
        lstFields.SortOrder = SortOrder.Ascending
        lstFields.SelectedIndex = 0
	Catch ex As Exception
		' Any failure is shown in a message box titled PopulateFields. Items added before the
		' failure stay in the list.
		MessageBox.Show(ex.Message, "PopulateFields", MessageBoxButtons.OK, MessageBoxIcon.Error)
	End Try
End Sub

  ''' <summary>
  ''' Only the button matching the editor's dock style gets the ControlLight back colour. The other
  ''' buttons are not changed here.
  ''' </summary>
  Private Sub SetProperties(ByVal rtfControl As RichTextBoxGallanex)
     Try
        Select Case rtfControl.Dock
           Case DockStyle.Top
               btnDockTop.Appearance.BackColor = SystemColors.ControlLight
           Case DockStyle.Left
               btnDockLeft.Appearance.BackColor = SystemColors.ControlLight
           Case DockStyle.Fill
               btnDockFill.Appearance.BackColor = SystemColors.ControlLight
           Case DockStyle.Right
               btnDockRight.Appearance.BackColor = SystemColors.ControlLight
           Case DockStyle.Bottom
               btnDockBottom.Appearance.BackColor = SystemColors.ControlLight
           Case DockStyle.None
               btnDockNone.Appearance.BackColor = SystemColors.ControlLight
        End Select
     Catch ex As Exception
        ' Failures here are logged instead of shown to the user.
        LogError.Write(ex, "SetProperties")
     End Try
  End Sub

End Class
