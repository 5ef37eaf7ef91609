' A dialog for choosing one editable field of a custom sub-entity and entering a replacement value
' for it. The constructor keeps the entity manager and host framework and fills the field list.
' Choosing a field in cboFields stores its descriptor in FieldDescriptor and shows the one editor
' that suits its data type and pick list. FieldReplaceValue then reads that editor back as an
' object, so a field must be selected before it is read.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.CustomControls

Public Class frmReplace

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Supplies the field descriptors listed in cboFields and is passed on to SetControlAttributes.
    ''' </summary>
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Used to look up a field's pick list, both when choosing the editor and when reading the
    ''' value back.
    ''' </summary>
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Set on each selection change, so it matches cboFields.SelectedItem whenever
    ''' FieldReplaceValue is read.
    ''' </summary>
    Friend _FieldDescriptor As CustomEntityFieldDescriptor

    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _FieldDescriptor
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
            _FieldDescriptor = Value
        End Set
    End Property

    ''' <summary>
    ''' The data type comes from the selected item, so reading this with nothing selected throws a
    ''' NullReferenceException. Any type without a Return here, including Decimal6 and Numeric, ends
    ''' at the final Return False.
    ''' </summary>
    ReadOnly Property FieldReplaceValue() As Object
        Get
            Select Case CType(CType(Me.cboFields.SelectedItem, CustomEntityFieldDescriptor).ACTFieldType, FieldDataType)

                ' Text-like fields are read from the control that cboFields_SelectedIndexChanged
                ' made visible: the drop-down when the field has a pick list, otherwise the text
                ' box.
                Case FieldDataType.AutoIncrement, FieldDataType.CharacterLarge, FieldDataType.CharacterMedium, FieldDataType.CharacterSmall, FieldDataType.EncryptedString, FieldDataType.Hyperlink, FieldDataType.Equation
                    'If this field is a pick list use the pick list value.
                    If (Me.HostFramework.PickLists.GetPickList(FieldDescriptor) Is Nothing) Then
                        Return txtText.Text
                    Else
                        Return cboDropDown.Text
                    End If
                Case FieldDataType.Date, FieldDataType.DateTime : Return dtDate.Value
                ' Convert.ToDecimal throws a FormatException on empty or non-numeric text, for
                ' example "" or "abc"; "12.50" gives 12.5D.
                Case FieldDataType.Duration, FieldDataType.Currency : Return Convert.ToDecimal(txtText.Text)
                Case FieldDataType.Decimal1 : Return NumericEditBox.Value
                Case FieldDataType.Decimal2 : Return dtDate.Value
                Case FieldDataType.Decimal3
                    Return dtDate.Value
                Case FieldDataType.Decimal4
                    Return NumericEditBox.Value
                Case FieldDataType.Decimal6
                Case FieldDataType.Integer : Return NumericEditBox.Value

                Case FieldDataType.Numeric

                Case FieldDataType.Year : Return dtDate.Value

                ' Index 0 counts as True; any other index, including -1 when nothing is chosen,
                ' gives False.
                Case FieldDataType.Logical : If Me.cboYesNo.SelectedIndex = 0 Then Return True Else Return False

            End Select

            Return False
        End Get
    End Property

    Public Sub New(ByVal HostFramework As ActFramework, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex))
        InitializeComponent()

        _EntityManager = EntityManager
        Me.HostFramework = HostFramework

        RefreshUI()
    End Sub

    Private Sub RefreshUI()
        Try

            ' Items.Add fails while a DataSource is bound, so the binding is cleared before items
            ' are added by hand.
            Me.cboFields.DataSource = Nothing

            If _EntityManager IsNot Nothing Then

                'Load the field data combos
                For Each field As CustomEntityFieldDescriptor In _EntityManager.GetCustomEntityFieldDescriptors
                    ' Skip read only or system fields

                    If Not field.IsReadOnly AndAlso Not field.Alias = "ColorInList" AndAlso Not field.Alias = "PositionInList" _
                      AndAlso Not field.Alias = "ParentEntityID" _
                      AndAlso Not field.Alias = "ParentEntityName" _
                      AndAlso Not field.Alias = "ChildEntityName" _
                      AndAlso Not field.Alias = "ChildEntityID" _
                      Then
                        ' A field that fails to add is logged and skipped, and the loop goes on
                        ' with the rest.
                        Try
                            Me.cboFields.Items.Add(field)
                        Catch ex As Exception
                            LogError.Write(ex, "RefreshUI:Items:Add")
                        End Try
                    End If
                Next

            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshUI")
        End Try

        ' DisplayName is the text shown for each descriptor, and it is also the text that Sorted =
        ' True orders the list by.
        Me.cboFields.DisplayMember = "DisplayName"
        Me.cboFields.ValueMember = "Value"

        Me.cboFields.Sorted = True
    End Sub

    Private Sub cboFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFields.SelectedIndexChanged
        ' The text, date and yes/no editors are hidden before one is shown again for the new
        ' field's type.
        Me.txtText.Visible = False
        Me.dtDate.Visible = False
        Me.cboYesNo.Visible = False

        Me.cboDropDown.Visible = False

        ' Storing the descriptor here keeps FieldReplaceValue's pick-list check on the same field
        ' as its type check.
        FieldDescriptor = CType(CType(sender, ComboBox).SelectedItem, CustomEntityFieldDescriptor)

        Select Case CType(CType(Me.FieldDescriptor, CustomEntityFieldDescriptor).ACTFieldType, FieldDataType)
            Case FieldDataType.Date, FieldDataType.DateTime
                Me.dtDate.Visible = True
            Case FieldDataType.Duration, FieldDataType.Currency
                Me.txtText.Visible = True
                Me.txtText.Mask = ""
            Case FieldDataType.AutoIncrement, FieldDataType.CharacterLarge, FieldDataType.CharacterMedium, FieldDataType.CharacterSmall, FieldDataType.EncryptedString, FieldDataType.Hyperlink, FieldDataType.Equation
                'If this field is a pick list use the pick list value.
                If (Me.HostFramework.PickLists.GetPickList(FieldDescriptor) Is Nothing) Then
                    Me.txtText.Visible = True
                    Me.txtText.TextAlign = HorizontalAlignment.Left
                    Me.txtText.Mask = ""
                    SetAttributes.SetControlAttributes(Me.HostFramework, Me.txtText, FieldDescriptor, Me._EntityManager)
                Else
                    Me.cboDropDown.Visible = True
                    ' The drop-down is cleared first, so switching between pick-list fields does
                    ' not pile up entries. Each pick-list item is added by its ToString text,
                    ' which FieldReplaceValue later returns as cboDropDown.Text.
                    Me.cboDropDown.Items.Clear()

                    For Each item In Me.HostFramework.PickLists.GetPickList(FieldDescriptor).Items
                        Me.cboDropDown.Items.Add(item.ToString)
                    Next

                End If
            Case FieldDataType.Decimal1
                Me.NumericEditBox.Visible = True
                ' The attribute is matched by its upper-cased type name. A
                ' DecimalPrecisionAttribute whose Right is 2 makes the box show two decimal
                ' digits; with no such attribute the box keeps its current digits.
                For Each att As System.Attribute In FieldDescriptor.Attributes
                    Dim typeName As String = att.GetType.Name.ToUpper

                    If typeName = "DecimalPrecisionAttribute".ToUpper Then
                        Dim d As DecimalPrecisionAttribute = CType(att, DecimalPrecisionAttribute)
                        Me.NumericEditBox.DecimalDigits = d.Right
                    End If

                Next

                SetAttributes.SetControlAttributes(Me.HostFramework, Me.txtText, FieldDescriptor, Me._EntityManager)

            ' Decimal2 and Decimal3 show the date picker, which is the control FieldReplaceValue
            ' reads for these types.
            Case FieldDataType.Decimal2 : Me.dtDate.Visible = True
            Case FieldDataType.Decimal3 : Me.dtDate.Visible = True
            Case FieldDataType.Decimal4
                Me.NumericEditBox.Visible = True
                For Each att As System.Attribute In FieldDescriptor.Attributes
                    Dim typeName As String = att.GetType.Name.ToUpper

                    If typeName = "DecimalPrecisionAttribute".ToUpper Then
                        Dim d As DecimalPrecisionAttribute = CType(att, DecimalPrecisionAttribute)
                        Me.NumericEditBox.DecimalDigits = d.Right
                    End If

                Next

                SetAttributes.SetControlAttributes(Me.HostFramework, Me.txtText, FieldDescriptor, Me._EntityManager)
            ' Decimal6 and Numeric show no editor, which matches FieldReplaceValue returning False
            ' for them.
            Case FieldDataType.Decimal6
            Case FieldDataType.Integer
                Me.NumericEditBox.Visible = True
                For Each att As System.Attribute In FieldDescriptor.Attributes
                    Dim typeName As String = att.GetType.Name.ToUpper

                    If typeName = "DecimalPrecisionAttribute".ToUpper Then
                        Dim d As DecimalPrecisionAttribute = CType(att, DecimalPrecisionAttribute)
                        Me.NumericEditBox.DecimalDigits = d.Right
                    End If

                Next

                SetAttributes.SetControlAttributes(Me.HostFramework, Me.txtText, FieldDescriptor, Me._EntityManager)
            Case FieldDataType.Numeric
            Case FieldDataType.Year : Me.dtDate.Visible = True
            ' The yes/no combo is the control FieldReplaceValue reads for Logical fields, where
            ' index 0 means True.
            Case FieldDataType.Logical : Me.cboYesNo.Visible = True
        End Select
    End Sub

End Class
