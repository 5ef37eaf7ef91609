' A dialog that builds a formula string for an Act framework entity from field picks and typed
' values. On load it fills the field combo boxes with the entity's field descriptors. Every
' selection, text edit, radio button or checkbox change calls UpdateFormula, which rebuilds the
' whole string from the current control state and assigns it to the formula property. That
' property also shows the string in lblFormula. The constructor's type argument picks a SetValue,
' GetValue or arithmetic SetValue form, and the radio buttons can later switch FormulaType between
' 1 and 3.
#Region " Imports... "

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports System.Text.RegularExpressions
Imports Janus.Windows.GridEX
Imports Act.Framework


#End Region

Public Class frmMathWizard
#Region " Variables... "

    Private HostFramework As Act.Framework.ActFramework
    Private HostApplication As Act.UI.ActApplication

    Private ACTDatabasesTypes As Classes.ACTData.ACTTableName
    ''' <summary>
    ''' Chooses which descriptor source PopulateCustomFields reads, and the table prefix and entity
    ''' name UpdateFormula writes. Any name other than the five built-in ones is looked up as a
    ''' custom entity.
    ''' </summary>
    Private Entityname As String
    Private Preferences As Classes.Preferences_Impact
    Private ShowCustom As Boolean = True
    Private AvailViewsDataTable As Classes.ModuleOptions.AvailViewsDataTable = New Classes.ModuleOptions.AvailViewsDataTable()
    Private _DataEntryForm As System.Windows.Forms.Form

#End Region

    ''' <summary>
    ''' 1 is a SetValue whose right side depends on the radio buttons, 2 is a GetValue, and any
    ''' other value is an arithmetic SetValue. The constructor sets it, and UpdateRadUI later
    ''' overwrites it with 1 or 3 only.
    ''' </summary>
    Private FormulaType As Integer
    Dim _formula As String = String.Empty
    ''' <summary>
    ''' The setter writes lblFormula as well, so each assignment in UpdateFormula shows at once. In
    ''' the type 1 branch the arithmetic form is assigned first and then replaced by the
    ''' radio-specific form.
    ''' </summary>
    Public Property formula() As String
        Get
            Return _formula
        End Get
        Set(ByVal value As String)
            _formula = value
            lblFormula.Text = _formula
        End Set
    End Property

    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal ACTDatabasesTypes As Classes.ACTData.ACTTableName, ByVal sEntityname As String, ByVal Preferences As Classes.Preferences_Impact, ByVal type As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' DirectCast throws InvalidCastException for any object that is not an ActApplication.
        ' Nothing passes through unchanged.
        Me.HostApplication = DirectCast(HostApplication, Act.UI.ActApplication)
        Me.HostFramework = HostFramework
        Me.ACTDatabasesTypes = ACTDatabasesTypes
        Entityname = sEntityname
        Me.Preferences = Preferences
        FormulaType = type
        ' Panel1 is disabled only for the GET form (type 2). Types 1, 3 and any other value keep
        ' it enabled under the "Field to SET" caption.
        If FormulaType = 1 Then
            lblTop.Text = "Field to SET"
            Panel1.Enabled = True
        ElseIf FormulaType = 2 Then
            lblTop.Text = "Field to GET"
            Panel1.Enabled = False
        Else
            lblTop.Text = "Field to SET"
            Panel1.Enabled = True
        End If
        Try
            ' Sets the default operator text. UpdateFormula maps this exact text to " * ". Any
            ' exception from the assignment is swallowed, so construction still completes.
            ComboBox3.Text = "Multiplied By"
        Catch ex As Exception

        End Try
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Each of these handlers recomputes the full formula and keeps no state of its own. The Left
    ''' and Right boxes also react to TextChanged and TextUpdate, so typed constants update the
    ''' formula as the user types.
    ''' </summary>
    Private Sub cboContactFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboContactFields.SelectedIndexChanged
        UpdateFormula()
    End Sub

    Private Sub cboContactFieldsRight_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboContactFieldsRight.TextChanged, cboContactFieldsRight.TextUpdate
        UpdateFormula()
    End Sub

    Private Sub cboContactFieldsLeft_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboContactFieldsLeft.TextChanged, cboContactFieldsLeft.TextUpdate
        UpdateFormula()
    End Sub

    Private Sub cboContactFieldsLeft_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboContactFieldsLeft.SelectedIndexChanged
        UpdateFormula()
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        UpdateFormula()
    End Sub

    Private Sub cboContactFieldsRight_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboContactFieldsRight.SelectedIndexChanged
        UpdateFormula()
    End Sub

    ''' <summary>
    ''' Runs after the constructor, so Entityname and HostFramework are already set when the lists
    ''' are filled.
    ''' </summary>
    Private Sub frmMathWizard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateCustomFields()
    End Sub
    ''' <summary>
    ''' The Populate Custom Fields
    ''' </summary>
    Public Sub PopulateCustomFields()
        ' Items are added directly with DataSource cleared and are never cleared first, so a
        ' second call appends duplicates. Opportunity Product and custom entities filter fields
        ' and fill all four boxes. Contact fills all four boxes unfiltered. Company, Group and
        ' Opportunity fill only the target and Another boxes, which leaves Left and Right empty
        ' for those entities.
        Try

            ' With a Nothing entity name no items are added, but the display settings below still
            ' apply.
            If Entityname IsNot Nothing Then
                If Entityname = "Opportunity Product" Then

                    For Each fd As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In HostFramework.Products.OpportunityProductManager.GetFieldDescriptors()
                        ' Fields of these data types are left out of every list. Fields of any
                        ' other type go on to the name check.
                        If fd.ACTFieldType = Act.Framework.Database.FieldDataType.Blob _
                            Or fd.ACTFieldType = Act.Framework.Database.FieldDataType.Boolean _
                            Or fd.ACTFieldType = Act.Framework.Database.FieldDataType.Currency _
                            Or fd.ACTFieldType = Act.Framework.Database.FieldDataType.Date _
                            Or fd.ACTFieldType = Act.Framework.Database.FieldDataType.Memo _
                            Or fd.ACTFieldType = Act.Framework.Database.FieldDataType.PictureId _
                            Or fd.ACTFieldType = Act.Framework.Database.FieldDataType.Unknown Then
                            Continue For
                        End If

                        ' DisplayName is upper-cased before matching, so the checks ignore case;
                        ' for example "ColorInList".ToUpper() matches a field shown as
                        ' "colorinlist". Matching names are skipped.
                        Select Case fd.DisplayName.ToUpper()
#Region " Case... "

                            Case "ColorInList".ToUpper(), "PositionInList".ToUpper(), "ChildEntityID".ToUpper(), "ChildEntityName".ToUpper(), "ParentEntityID".ToUpper(), "ParentEntityName".ToUpper()
                                Continue For

                            Case "RECORD CREATOR", "LAST EDITED BY", "RECORD MANAGER"
                                Continue For

#End Region

                            Case Else
                                cboContactFields.Items.Add(fd)
                                cboContactFieldsAnother.Items.Add(fd)
                                cboContactFieldsLeft.Items.Add(fd)
                                cboContactFieldsRight.Items.Add(fd)

                        End Select

                    Next
                ElseIf Entityname = "Contact" Then
                    cboContactFields.DataSource = Nothing
                    cboContactFields.ValueMember = "DisplayName"
                    cboContactFields.DisplayMember = "DisplayName"
                    ' The "(none)" entry goes into the target box here but into the Another box
                    ' for Company. Because Sorted is set later, it is sorted in with the field
                    ' entries rather than fixed in first place.
                    cboContactFields.Items.Add("(none)")
                    For Each fd As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
                        cboContactFields.Items.Add(fd)
                        cboContactFieldsAnother.Items.Add(fd)
                        cboContactFieldsLeft.Items.Add(fd)
                        cboContactFieldsRight.Items.Add(fd)
                    Next

                    cboContactFields.DisplayMember = "DisplayName"
                    cboContactFields.ValueMember = "Value"
                    cboContactFields.Sorted = True
                    cboContactFieldsAnother.Sorted = True
                ElseIf Entityname = "Company" Then
                    cboContactFields.DataSource = Nothing
                    cboContactFields.ValueMember = "DisplayName"
                    cboContactFields.DisplayMember = "DisplayName"
                    cboContactFieldsAnother.Items.Add("(none)")
                    For Each fd As Act.Framework.Companies.CompanyFieldDescriptor In HostFramework.Companies.GetCompanyFieldDescriptors
                        cboContactFields.Items.Add(fd)
                        cboContactFieldsAnother.Items.Add(fd)
                    Next

                    cboContactFields.DisplayMember = "DisplayName"
                    cboContactFields.ValueMember = "Value"
                    cboContactFields.Sorted = True
                    cboContactFieldsAnother.Sorted = True
                ElseIf Entityname = "Group" Then
                    cboContactFields.DataSource = Nothing
                    cboContactFields.ValueMember = "DisplayName"
                    cboContactFields.DisplayMember = "DisplayName"
                    cboContactFields.Items.Add("(none)")
                    For Each fd As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors
                        cboContactFields.Items.Add(fd)
                        cboContactFieldsAnother.Items.Add(fd)
                    Next

                    cboContactFields.DisplayMember = "DisplayName"
                    cboContactFields.ValueMember = "Value"
                    cboContactFields.Sorted = True
                    cboContactFieldsAnother.Sorted = True
                ElseIf Entityname = "Opportunity" Then
                    cboContactFields.DataSource = Nothing
                    cboContactFields.ValueMember = "DisplayName"
                    cboContactFields.DisplayMember = "DisplayName"
                    cboContactFields.Items.Add("(none)")
                    For Each fd As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors()
                        cboContactFields.Items.Add(fd)
                        cboContactFieldsAnother.Items.Add(fd)
                    Next

                    cboContactFields.DisplayMember = "DisplayName"
                    cboContactFields.ValueMember = "Value"
                    cboContactFields.Sorted = True
                    cboContactFieldsAnother.Sorted = True
                Else

                    ' Any other entity name is resolved as a custom sub-entity. If either the
                    ' descriptor or its manager comes back Nothing, every list stays empty.
                    Dim ced As Act.Framework.CustomEntities.CustomEntityDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Entityname)

                    If Not ced Is Nothing Then
                        Dim _manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Classes.CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of Classes.CustomSubEntityGallanex)(ced)

                        If Not _manager Is Nothing Then

                            For Each fd As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In _manager.GetCustomEntityFieldDescriptors
                                Select Case fd.DisplayName.ToUpper()
#Region " Case... "

                                    Case "ColorInList".ToUpper(), "PositionInList".ToUpper(), "ChildEntityID".ToUpper(), "ChildEntityName".ToUpper(), "ParentEntityID".ToUpper(), "ParentEntityName".ToUpper()
                                        Continue For

                                    Case "RECORD CREATOR", "LAST EDITED BY", "RECORD MANAGER"
                                        Continue For

#End Region

                                    Case Else
                                        cboContactFields.Items.Add(fd)
                                        cboContactFieldsAnother.Items.Add(fd)
                                        cboContactFieldsLeft.Items.Add(fd)
                                        cboContactFieldsRight.Items.Add(fd)
                                End Select

                            Next

                        End If

                    End If

                End If
            End If

            cboContactFields.DisplayMember = "DisplayName"
            cboContactFields.ValueMember = "Value"
            cboContactFields.Sorted = True

            cboContactFieldsLeft.DisplayMember = "DisplayName"
            cboContactFieldsLeft.ValueMember = "Value"
            cboContactFieldsLeft.Sorted = True

            cboContactFieldsRight.DisplayMember = "DisplayName"
            cboContactFieldsRight.ValueMember = "Value"
            cboContactFieldsRight.Sorted = True

            cboContactFieldsAnother.DisplayMember = "DisplayName"
            cboContactFieldsAnother.ValueMember = "Value"
            cboContactFieldsAnother.Sorted = True
            ' Selecting the first item raises SelectedIndexChanged, which runs UpdateFormula, so
            ' the label shows a formula as soon as the form loads.
            If cboContactFields.Items.Count > 0 Then
                cboContactFields.SelectedIndex = 0
            End If
        Catch ex As Exception

            ' Errors are only logged, so the lists may be left partly filled.
            LogError.Write(ex, "PopulateResultsWithCustomFields")
        End Try
    End Sub

    ''' <summary>
    ''' The placeholder names stand in for any part the user has not chosen. The operator defaults
    ''' to " * " when ComboBox3's text matches none of the four cases.
    ''' </summary>
    Private Sub UpdateFormula()
        Try

            Dim target As String = "Field1"
            Dim value1 As String = "Field2"
            Dim value2 As String = "Field3"
            Dim Another As String = "FieldANother"
            Dim formulaplace As String = " * "
            Dim Tname, TableName As String
            Select Case ComboBox3.Text
                Case "Multiplied By"
                    formulaplace = " * "
                Case "Divided By"
                    formulaplace = " / "
                Case "Minus"
                    formulaplace = " - "
                Case "Plus"
                    formulaplace = " + "
            End Select
            ' Only the five built-in entities get a table prefix. For others TableName stays
            ' empty, so field references are written without one. Opportunity Product is written
            ' under the entity name "Product".
            TableName = ""
            Tname = Entityname
            If Entityname = "Opportunity Product" Then
                Tname = "Product"
                TableName = "TBL_PRODUCTS"
            ElseIf Entityname = "Contact" Then
                TableName = "TBL_CONTACT"
            ElseIf Entityname = "Company" Then
                TableName = "TBL_COMPANY"
            ElseIf Entityname = "Group" Then
                TableName = "TBL_GROUP"
            ElseIf Entityname = "Opportunity" Then
                TableName = "TBL_OPPORTUNITY"
            Else
                'we should now have a new table..for a saved search

            End If
            ' The target is the ToString of the selected descriptor and is quoted later, never
            ' bracketed.
            If Not cboContactFields.SelectedItem Is Nothing Then
                target = cboContactFields.SelectedItem.ToString
            End If


            ' A selected field becomes a bracketed reference. For example, Contact plus a field
            ' whose ToString is "Price" gives "[TBL_CONTACT.Price]", and a custom entity gives
            ' "[Price]". With nothing selected the typed text is used raw, so a number such as 2
            ' stays a constant. Empty text falls back to "[Field2]".
            If Not cboContactFieldsLeft.SelectedItem Is Nothing Then
                value1 = "[" + IIf(TableName = "", "", TableName & ".") + cboContactFieldsLeft.SelectedItem.ToString + "]"
            Else
                value1 = cboContactFieldsLeft.Text
                If value1 = String.Empty Then value1 = "[Field2]"
            End If

            If Not cboContactFieldsRight.SelectedItem Is Nothing Then
                value2 = "[" + IIf(TableName = "", "", TableName & ".") + cboContactFieldsRight.SelectedItem.ToString + "]"
            Else
                value2 = cboContactFieldsRight.Text
                If value2 = String.Empty Then value2 = "[Field2]"
            End If

            ' Unlike the Left and Right operands, a selected Another field is neither bracketed
            ' nor prefixed. It shares the "[Field2]" fallback.
            If Not cboContactFieldsAnother.SelectedItem Is Nothing Then
                Another = cboContactFieldsAnother.SelectedItem.ToString
            Else
                Another = cboContactFieldsAnother.Text
                If Another = String.Empty Then Another = "[Field2]"
            End If


            ' Example for type 3 or radio 3: Contact, target "Total", left field "Price", right
            ' typed "2", "Divided By" gives SetValue("Contact" , "Total", [TBL_CONTACT.Price] / 2
            ' ) with a trailing space. Radio 1 quotes txtValue's text as a literal, and radio 2
            ' inserts the Another operand unquoted. If no radio is checked, the arithmetic form
            ' stays. The parent checkbox switches the function name to its Parent variant.
            If FormulaType = 1 Then 'SetValue
                Dim SetValueType As String = "SetValue"
                If chkParentTable.Checked Then
                    SetValueType = "SetValueParent"
                End If
                formula = SetValueType & "(" & Chr(34) & Tname & Chr(34) & " , " & Chr(34) & target & Chr(34) & ", " & value1 & formulaplace & value2 & " ) "
                If RadioButton1.Checked Then
                    formula = SetValueType & "(" & Chr(34) & Tname & Chr(34) & " , " & Chr(34) & target & Chr(34) & ", " & Chr(34) & txtValue.Text & Chr(34) & " ) "

                ElseIf RadioButton2.Checked Then
                    formula = SetValueType & "(" & Chr(34) & Tname & Chr(34) & " , " & Chr(34) & target & Chr(34) & ", " & Another & " ) "

                ElseIf RadioButton3.Checked Then
                    formula = SetValueType & "(" & Chr(34) & Tname & Chr(34) & " , " & Chr(34) & target & Chr(34) & ", " & value1 & formulaplace & value2 & " ) "
                End If
            ElseIf FormulaType = 2 Then 'GetValue
                Dim GetValueType As String = "GetValue"
                If chkParentTable.Checked Then
                    GetValueType = "GetValueParent"
                End If
                ' The GET form uses only the entity name and the target, so the operand and radio
                ' controls have no effect on it.
                formula = GetValueType & "(" & Chr(34) & Tname & Chr(34) & " , " & Chr(34) & target & Chr(34) & ")"
            Else
                Dim SetValueType As String = "SetValue"
                If chkParentTable.Checked Then
                    SetValueType = "SetValueParent"
                End If
                formula = SetValueType & "(" & Chr(34) & Tname & Chr(34) & " , " & Chr(34) & target & Chr(34) & ", " & value1 & formulaplace & value2 & " ) "
            End If

        Catch ex As Exception
            ' Any exception is passed on to whichever event handler called UpdateFormula.
            Throw ex
        End Try

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        UpdateRadUI()
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        UpdateRadUI()
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        UpdateRadUI()
    End Sub

    ''' <summary>
    ''' Enables only the input that belongs to the checked radio button. CheckedChanged fires for
    ''' both the button losing its check and the one gaining it, so this runs twice per switch. That
    ''' is harmless because it always reads the current state. When no button is checked,
    ''' FormulaType keeps its value, so a GET dialog stays GET.
    ''' </summary>
    Private Sub UpdateRadUI()
        txtValue.Enabled = RadioButton1.Checked
        cboContactFieldsAnother.Enabled = RadioButton2.Checked
        pnlFormula.Enabled = RadioButton3.Checked

        If RadioButton1.Checked OrElse RadioButton2.Checked Then
            FormulaType = 1
        ElseIf RadioButton3.Checked Then
            FormulaType = 3
        End If
        UpdateFormula()
    End Sub

    Private Sub txtValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValue.TextChanged
        UpdateFormula()
    End Sub

    Private Sub cboContactFieldsAnother_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboContactFieldsAnother.SelectedIndexChanged
        UpdateFormula()
    End Sub

    ''' <summary>
    ''' Toggling the parent option only changes the function name, either SetValueParent or
    ''' GetValueParent, so the formula is rebuilt to show it.
    ''' </summary>
    Private Sub chkParentTable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkParentTable.CheckedChanged
        UpdateFormula()
    End Sub
End Class
