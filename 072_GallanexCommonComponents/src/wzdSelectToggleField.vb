' A dialog for configuring a toggle switch bound to a record field: the user picks a table type
' and a string field, and sets the on and off text, colors, font and visual style. The constructor
' stores the host objects, fills the table combo or, for the first custom entity, the field list,
' then copies the settings of the passed toggle into the ToggleSwitch1 preview and the editors
' through UpdateUI. Each editor event updates the preview at once. After the dialog closes, the
' caller reads the chosen values through the Get properties, most of which read the preview rather
' than the editors.
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.CustomControls
Imports Act.Framework.ComponentModel
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports System.Drawing
Imports Act.Framework.Database
Imports Gallanex.Common.Classes.Application
Imports Gallanex.Common.Classes

Public Class wzdSelectToggleField


    Public ReadOnly Property GetOnColor() As Color
        Get
            Return Me.edtOnColor.Color
        End Get
    End Property

    Public ReadOnly Property GetOffColor() As Color
        Get
            Return Me.edtOffColor.Color
        End Get
    End Property

    ''' <summary>
    ''' cboStyle_SelectedIndexChanged sets this to True for "Rounded" and to False for the other
    ''' five styles.
    ''' </summary>
    Public ReadOnly Property GetUseDefaultLookAndFeel() As Boolean
        Get
            Return Me.ToggleSwitch1.Properties.LookAndFeel.UseDefaultLookAndFeel
        End Get
    End Property

    Public ReadOnly Property GetSkinName() As String
        Get
            Return Me.ToggleSwitch1.Properties.LookAndFeel.SkinName
        End Get
    End Property

    Public ReadOnly Property GetOffText() As String
        Get
            Return Me.ToggleSwitch1.Properties.OffText
        End Get
    End Property

    Public ReadOnly Property GetOnText() As String
        Get
            Return Me.ToggleSwitch1.Properties.OnText
        End Get
    End Property

    Public ReadOnly Property GetFont() As Font
        Get
            Return Me.ToggleSwitch1.Font
        End Get
    End Property

    ''' <summary>
    ''' Returns the ColumnName stored as the value of the selected field item. If no field is
    ''' selected, the late-bound access on Nothing throws a NullReferenceException.
    ''' </summary>
    Public ReadOnly Property GetFieldName() As String
        Get
            Return Me.lstFields.SelectedItem.value.ToString
        End Get
    End Property

    ''' <summary>
    ''' Converts the selected item's Integer value back to the enum, so the "Company" item yields
    ''' ACTTableName.Company. It needs a selected item, and the custom-entity path selects none.
    ''' </summary>
    Public ReadOnly Property GetTableName() As ACTTableName
        Get
            Return CInt(CType(Me.cboTableType.SelectedItem, Objects.ObjectNamed).Value)
        End Get
    End Property

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private ACTTableName As Gallanex.Common.Classes.ACTData.ACTTableName
    Private FieldDataType As FieldDataType
    ''' <summary>
    ''' Used only to look up the custom entity manager in the CustomEntityFirst branch.
    ''' </summary>
    Private EntityName As String

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal ACTTableName As ACTTableName, ByVal entityName As String, ByVal FieldDataType As FieldDataType, ByVal toggleswitch As BaseControlToggle)

        ' This call is required by the designer.
        'Setup Defaults

        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ACTTableName = ACTTableName
        Me.FieldDataType = FieldDataType
        Me.EntityName = entityName

        ' The items must stay in this order, because the Select Case below selects them by the
        ' fixed indexes 0 to 3.
        Me.cboTableType.Items.Add(New Objects.ObjectNamed(ACTTableName.Contact, "Contact"))
        Me.cboTableType.Items.Add(New Objects.ObjectNamed(ACTTableName.Company, "Company"))
        Me.cboTableType.Items.Add(New Objects.ObjectNamed(ACTTableName.Group, "Group"))
        Me.cboTableType.Items.Add(New Objects.ObjectNamed(ACTTableName.Opportunity, "Opportunity"))

        ' The combo displays each item's Name, while Value holds the enum.
        Me.cboTableType.DisplayMember = "Name"

        Try
            ' For the four standard tables, setting SelectedIndex raises
            ' cboTableType_SelectedIndexChanged, which runs PopulateFields.
            Select Case ACTTableName

                Case ACTTableName.Contact
                    Me.cboTableType.SelectedIndex = 0
                Case ACTTableName.Company
                    Me.cboTableType.SelectedIndex = 1
                Case ACTTableName.Group
                    Me.cboTableType.SelectedIndex = 2
                Case ACTTableName.Opportunity
                    Me.cboTableType.SelectedIndex = 3
                ' For the first custom entity, the table type is fixed, so the combo is hidden and
                ' the fields are loaded directly.
                Case ACTTableName.CustomEntityFirst

                    'If its a custom table then dont allow this option to be set
                    Me.cboTableType.Visible = False
                    Me.lblTableType.Visible = False

                    ' If no manager is found for EntityName, the field list stays empty.
                    Dim objectManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, EntityName)

                    If Not objectManager Is Nothing Then
                        'so now load all the custom fields for that object or entity
                        Dim descriptAll As DBFieldDescriptor() = objectManager.GetFieldDescriptors()
                        For Each descript As CustomEntityFieldDescriptor In descriptAll
                            ' Only String fields are listed. Each item is stored as (ColumnName,
                            ' DisplayName), so the list shows the display name and GetFieldName
                            ' returns the column name.
                            If descript.ACTFieldType = FieldDataType.String Then
                                Me.lstFields.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(descript.ColumnName, descript.DisplayName))
                            End If
                        Next
                    End If

                ' These custom entities load no fields, and the visible combo keeps no selection.
                Case ACTTableName.CustomEntitySecond, ACTTableName.CustomEntityThird, ACTTableName.CustomEntityForth
                    'do nothing 

            End Select

        Catch ex As Exception
            Dim MyError As String = ""
            ' Errors are reported, and construction carries on to UpdateUI, so the dialog still
            ' opens.
            MessageBox.Show(ex.Message, "frmSelectToggle:New", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Me.UpdateUI(toggleswitch)

    End Sub

    ''' <summary>
    ''' Copies the passed toggle's font, texts, alignment, colors and skin into the preview and the
    ''' editors. Because of the ToggleSwitch cast, a toggle of another type throws, and the
    ''' remaining steps are skipped.
    ''' </summary>
    Private Sub UpdateUI(ByVal toggleswitch As BaseControlToggle)
        Try
            Me.ToggleSwitch1.Font = toggleswitch.Font
            Me.ToggleSwitch1.Properties.OnText = toggleswitch.Properties.OnText
            Me.ToggleSwitch1.Properties.OffText = toggleswitch.Properties.OffText
            Me.ToggleSwitch1.Properties.GlyphAlignment = toggleswitch.Properties.GlyphAlignment
            Me.ToggleSwitch1.Properties.Appearance.TextOptions.HAlignment = toggleswitch.Properties.Appearance.TextOptions.HAlignment
            ' Seeds the text boxes so that the KeyUp handlers start from the current text.
            Me.txtOn.Text = toggleswitch.Properties.OnText
            Me.txtOff.Text = toggleswitch.Properties.OffText
            Me.ToggleSwitch1.AutoSizeInLayoutControl = True

            Me.edtOnColor.Color = CType(toggleswitch, ToggleSwitch).OnColor
            Me.edtOffColor.Color = CType(toggleswitch, ToggleSwitch).OffColor

            ' Reverses the mapping in cboStyle_SelectedIndexChanged, and any unknown skin falls
            ' back to "Rounded". Setting SelectedItem applies the skin through that handler, so
            ' "Basic" becomes "Rounded", which then clears SkinName and uses the default look and
            ' feel.
            Select Case toggleswitch.Properties.LookAndFeel.SkinName
                Case "Basic"
                    Me.cboStyle.SelectedItem = "Rounded"
                Case "Metropolis"
                    Me.cboStyle.SelectedItem = "Flat"
                Case "Seven"
                    Me.cboStyle.SelectedItem = "Raised"
                Case "WhitePrint"
                    Me.cboStyle.SelectedItem = "Outlined"
                Case "DevExpress Style"
                    Me.cboStyle.SelectedItem = "Colorful Light"
                Case "DevExpress Dark Style"
                    Me.cboStyle.SelectedItem = "Colorful Dark"
                Case Else
                    Me.cboStyle.SelectedItem = "Rounded"
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message, "frmSelectToggle:UpdateUI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cboTableType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTableType.SelectedIndexChanged
        Me.PopulateFields()
    End Sub

    ''' <summary>
    ''' Flips the preview and sets its mask color to the color of the new state.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Me.ToggleSwitch1.IsOn Then
            Me.ToggleSwitch1.IsOn = False
            Me.ToggleSwitch1.Properties.LookAndFeel.SkinMaskColor = Me.edtOffColor.Color
        Else
            Me.ToggleSwitch1.IsOn = True
            Me.ToggleSwitch1.Properties.LookAndFeel.SkinMaskColor = Me.edtOnColor.Color
        End If
    End Sub

    ''' <summary>
    ''' The dialog opens with the current preview font. Only OK applies the chosen font, which
    ''' GetFont then returns.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim fd As New System.Windows.Forms.FontDialog

        fd.Font = Me.ToggleSwitch1.Font

        If fd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Me.ToggleSwitch1.Font = fd.Font
            Me.ToggleSwitch1.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Switches the preview on so that the newly picked on color shows at once.
    ''' </summary>
    Private Sub edtOnColor_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edtOnColor.EditValueChanged
        Me.ToggleSwitch1.IsOn = True
        If (Me.ToggleSwitch1.IsOn) Then
            Me.ToggleSwitch1.Properties.LookAndFeel.SkinMaskColor = Me.edtOnColor.Color
        Else
            Me.ToggleSwitch1.Properties.LookAndFeel.SkinMaskColor = Me.edtOffColor.Color
        End If
        Me.ToggleSwitch1.Invalidate()
    End Sub

    ''' <summary>
    ''' Switches the preview off so that the newly picked off color shows at once.
    ''' </summary>
    Private Sub edtOffColor_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edtOffColor.EditValueChanged
        Me.ToggleSwitch1.IsOn = False
        If (Me.ToggleSwitch1.IsOn) Then
            Me.ToggleSwitch1.Properties.LookAndFeel.SkinMaskColor = Me.edtOnColor.Color
        Else
            Me.ToggleSwitch1.Properties.LookAndFeel.SkinMaskColor = Me.edtOffColor.Color
        End If
        Me.ToggleSwitch1.Invalidate()
    End Sub

    Private Sub cboStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStyle.SelectedIndexChanged

        ' Maps each display style to a skin: "Rounded" uses the default look and feel, and the
        ' other five set an explicit skin. An unlisted item leaves the look and feel unchanged.
        Select Case Me.cboStyle.SelectedItem

            Case "Rounded"
                Me.ToggleSwitch1.Properties.LookAndFeel.SkinName = ""
                Me.ToggleSwitch1.Properties.LookAndFeel.UseDefaultLookAndFeel = True
            Case "Flat"
                Me.ToggleSwitch1.Properties.LookAndFeel.SkinName = "Metropolis"
                Me.ToggleSwitch1.Properties.LookAndFeel.UseDefaultLookAndFeel = False
            Case "Raised"
                Me.ToggleSwitch1.Properties.LookAndFeel.SkinName = "Seven"
                Me.ToggleSwitch1.Properties.LookAndFeel.UseDefaultLookAndFeel = False
            Case "Outlined"
                Me.ToggleSwitch1.Properties.LookAndFeel.SkinName = "WhitePrint"
                Me.ToggleSwitch1.Properties.LookAndFeel.UseDefaultLookAndFeel = False
            Case "Colorful Light"
                Me.ToggleSwitch1.Properties.LookAndFeel.SkinName = "DevExpress Style"
                Me.ToggleSwitch1.Properties.LookAndFeel.UseDefaultLookAndFeel = False
            Case "Colorful Dark"
                Me.ToggleSwitch1.Properties.LookAndFeel.SkinName = "DevExpress Dark Style"
                Me.ToggleSwitch1.Properties.LookAndFeel.UseDefaultLookAndFeel = False

        End Select

        ' The color editors are enabled only while an explicit skin is in use.
        If Me.ToggleSwitch1.Properties.LookAndFeel.UseDefaultLookAndFeel Then
            Me.edtOnColor.Enabled = False
            Me.edtOffColor.Enabled = False
        Else
            Me.edtOnColor.Enabled = True
            Me.edtOffColor.Enabled = True
        End If

        Me.ToggleSwitch1.Invalidate()

    End Sub

    ''' <summary>
    ''' Keeps the mask color matched to the state when the user clicks the preview itself.
    ''' </summary>
    Private Sub ToggleSwitch1_Toggled(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToggleSwitch1.Toggled
        If (Me.ToggleSwitch1.IsOn) Then
            Me.ToggleSwitch1.Properties.LookAndFeel.SkinMaskColor = Me.edtOnColor.Color
        Else
            Me.ToggleSwitch1.Properties.LookAndFeel.SkinMaskColor = Me.edtOffColor.Color
        End If
    End Sub

    Private Sub txtOn_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOn.KeyUp
        ' Copied on every key release, so GetOnText, which reads the preview, always matches the
        ' box.
        Me.ToggleSwitch1.Properties.OnText = Me.txtOn.Text
    End Sub

    Private Sub txtOff_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOff.KeyUp
        ' Copied on every key release, so GetOffText, which reads the preview, always matches the
        ' box.
        Me.ToggleSwitch1.Properties.OffText = Me.txtOff.Text
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' After AddField runs, the field list is refreshed so that it can include the new field.
        ACTAPPFunctions.AddField(Me.HostApplication)
        Me.PopulateFields()
    End Sub
End Class
