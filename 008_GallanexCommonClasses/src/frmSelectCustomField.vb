' Dialog that lists the fields of the custom sub-entity table named at construction, filtered by a
' wanted Act field data type. GetFieldName exposes the selected field's value. The constructor
' stores the framework, table name and type, obtains the entity manager, and fills the list. OK or
' a double-click on the list closes with DialogResult.OK, so the caller checks that result before
' reading GetFieldName. The New button creates a field through CustomSubEntity.SubEntityFieldAdd
' and refills the list.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Database
Public Class frmSelectCustomField
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Public ReadOnly Property GetFieldName() As String
        Get
            ' Empty when nothing is selected, as when no field matches the wanted type.
            If lstFields.SelectedItem Is Nothing Then Return String.Empty
            ' SelectedItem is an ObjectNamed wrapping a field descriptor. Its value member is read
            ' late-bound, and the result is converted with ToString.
            Return lstFields.SelectedItem.value.ToString
        End Get
    End Property

    Dim HostFramework As ActFramework
    Dim CustomTableName As String = String.Empty
    Dim EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)

    Dim gFieldDataType As FieldDataType


    Public Sub New(ByVal HostFramework As ActFramework, ByVal FieldDataType As FieldDataType, ByVal CustomTableName As String)

        InitializeComponent()


        Me.HostFramework = HostFramework
        Me.CustomTableName = CustomTableName
        gFieldDataType = FieldDataType

        ' This runs after the fields are stored because PopulateFields reads EntityManager and
        ' gFieldDataType. If no manager is returned, the list stays empty.
        EntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, Me.CustomTableName)

        PopulateFields()


    End Sub

    Private Sub lstCustomTables_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub


    Private Sub PopulateFields()
        Try

            ' Clearing first keeps a refill after the New button from duplicating entries.
            lstFields.Items.Clear()
            lstFields.DisplayMember = "Name"
            lstFields.ValueMember = "Value"

            If EntityManager IsNot Nothing Then


                For Each oEntityFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors

                    If oEntityFieldDescriptor.Alias IsNot Nothing Then

                        Select Case oEntityFieldDescriptor.Alias.ToUpper
                            ' List layout columns and parent/child link columns are skipped, so
                            ' only data fields are offered.
                            Case "ColorInList".ToUpper, "PositionInList".ToUpper
                                Continue For

                            Case "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                                Continue For
                        End Select


                        Select Case gFieldDataType
                            ' No field is added for TimeStamp, so this type always leaves the list
                            ' empty.
                            Case FieldDataType.TimeStamp

                            Case FieldDataType.Logical
                                If oEntityFieldDescriptor.ACTFieldType = FieldDataType.Logical Then
                                    lstFields.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(oEntityFieldDescriptor, oEntityFieldDescriptor.DisplayName))

                                End If

                            Case FieldDataType.[Date]
                                If oEntityFieldDescriptor.ACTFieldType = FieldDataType.[Date] Then
                                    lstFields.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(oEntityFieldDescriptor, oEntityFieldDescriptor.DisplayName))

                                End If

                            Case FieldDataType.Time
                                If oEntityFieldDescriptor.ACTFieldType = FieldDataType.Time Then
                                    lstFields.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(oEntityFieldDescriptor, oEntityFieldDescriptor.DisplayName))

                                End If

                            ' Every other requested type offers all decimal, integer and text
                            ' fields, e.g. asking for Decimal also lists Text fields.
                            Case Else
                                If oEntityFieldDescriptor.ACTFieldType = FieldDataType.Decimal _
                                Or oEntityFieldDescriptor.ACTFieldType = FieldDataType.Integer _
                                    Or oEntityFieldDescriptor.ACTFieldType = FieldDataType.Text _
                                    Or oEntityFieldDescriptor.ACTFieldType = FieldDataType.TextLarge Then

                                    lstFields.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(oEntityFieldDescriptor, oEntityFieldDescriptor.DisplayName))

                                End If
                        End Select
                    End If
                Next

                ' Setting Sorted after the adds sorts the existing items by display name.
                ' Selecting the first item lets OK return a field without a click.
                lstFields.Sorted = True

                If lstFields.Items.Count <> 0 Then
                    lstFields.SelectedIndex = 0
                End If
            End If

        Catch ex As Exception

            ' Errors are shown rather than rethrown, so the list may be left partly filled.
            System.Windows.Forms.MessageBox.Show(ex.Message, "frmSelectCustomField:lstFields", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lstFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFields.DoubleClick
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub uiBtnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnNew.Click
        Try
            ' The list is refilled only when a field was created. The new field appears only if
            ' its type passes the filter.
            If CustomSubEntity.SubEntityFieldAdd(HostFramework, EntityManager) IsNot Nothing Then
                PopulateFields()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "FieldNew")
        End Try

    End Sub
End Class
