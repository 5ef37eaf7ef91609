' Shows a dialog in which the user picks a contact field name or a control's ACTField value, and
' returns the choice through GetControlName. The constructor fills the controls list by walking a
' component collection or, failing that, one control's child tree, adding the value of each object
' that exposes an ACTField property. It then fills the fields list from the contact field
' descriptors. A double-click on either list closes the dialog with OK, and the selected tab
' decides which list's selection is returned.
#Region " Imports "

Imports Act.UI
Imports System.ComponentModel
Imports Gallanex.Common.Classes.CustomControls

#End Region

Partial Public Class FrmSelectControl
    Inherits FormGallanex

#Region " Properties "

    ''' <summary>
    ''' Tab index 0 reads the fields list and any other index reads the controls list. The result is
    ''' Nothing when that list has no selection.
    ''' </summary>
    Public ReadOnly Property GetControlName() As String
        Get
            If Me.TabControl1.SelectedIndex = 0 Then
                Return ListBoxFields.SelectedItem
            Else
                Return ListBoxControls.SelectedItem
            End If
        End Get
    End Property

#End Region

#Region " Class Level Variables "

    Dim HostApplication As ActApplication
    Dim Comps As ComponentModel.ComponentCollection
    Dim SourceCtrl As Windows.Forms.Control

#End Region

#Region " New Constructor "

    Public Sub New(ByVal HostApplication As ActApplication, ByVal TableName As String, ByVal controls As ComponentCollection, ByVal ctrl As System.Windows.Forms.Control)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Comps = controls
        SourceCtrl = ctrl

        ' The component collection wins over the source control, so only one source is walked. Any
        ' exception during scanning or field loading is swallowed, and the dialog still opens with
        ' whatever was added before the failure.
        Try
            If Not Comps Is Nothing Then
                ProcessAllComps(Comps)
            ElseIf Not SourceCtrl Is Nothing Then
                ProcessAllControls(SourceCtrl)
            Else
                ' Index 0 is the Fields tab.
                TabControl1.SelectedIndex = 0
            End If

            PopulateFields(TableName)
        Catch ex As Exception
        End Try

        ListBoxControls.SortOrder = SortOrder.Ascending
        ListBoxFields.SortOrder = SortOrder.Ascending

    End Sub

#End Region

#Region " Populate Contact Fields "

    Private Sub PopulateFields(ByVal TableName As String)

        Try
            ' Upper-casing makes the match case-insensitive: "contact" and "Contact" both list the
            ' contact fields. Any other table name leaves the fields list empty.
            Dim fieldName As String = TableName.ToUpper

            Select Case fieldName
                Case "CONTACT"
                    For Each fld As Act.Framework.Contacts.ContactFieldDescriptor In HostApplication.ActFramework.Contacts.GetFieldDescriptors
                        ListBoxFields.Items.Add(fld.DisplayName)
                    Next
                Case Else
            End Select

        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region " Process Comps Recursive "

    Sub ProcessAllComps(ByVal compCollection As ComponentCollection)
        ' Each component gets its own Try, so one failing component does not stop the rest from
        ' being scanned.
        For i As Integer = 0 To compCollection.Count - 1
            Dim comp As IComponent = compCollection(i)
            Try
                ProcessCompRecursive(comp)
            Catch ex As Exception
            End Try
        Next
    End Sub

    Private Sub ProcessCompRecursive(ByVal ctrl As Object)

        ' Detection goes through TypeDescriptor, but the value is read through a cast to
        ' BaseControl. An object that has the property without being a BaseControl therefore
        ' raises InvalidCastException.
        Dim props1 As PropertyDescriptorCollection = TypeDescriptor.GetProperties(ctrl)
        Dim prop1 As PropertyDescriptor = props1.Item("ACTField")

        If prop1 IsNot Nothing Then
            ListBoxControls.Items.Add(CType(ctrl, BaseControl).ACTField)
        End If

        ' Components that are not controls have no children to search. For controls, each child is
        ' handed to the control walker.
        If TypeOf ctrl Is Control Then
            For Each ctr As Control In CType(ctrl, Control).Controls
                ProcessControlsRecursive(ctr)
            Next
        End If

    End Sub

#End Region

#Region " Look inside all of the containers, panels, and user controls "

    Private Sub ProcessAllControls(ByVal ctrl As System.Windows.Forms.Control)

        Try
            Dim c As Windows.Forms.Control
            For Each c In ctrl.Controls
                ProcessControlsRecursive(c)
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' The walk is depth-first: a parent's ACTField is added before its children's, so fields
    ''' inside nested panels and user controls at any depth are found.
    ''' </summary>
    Private Sub ProcessControlsRecursive(ByVal ctrl As System.Windows.Forms.Control)

        Dim props1 As PropertyDescriptorCollection = TypeDescriptor.GetProperties(ctrl)
        Dim prop1 As PropertyDescriptor = props1.Item("ACTField")

        If prop1 IsNot Nothing Then
            ListBoxControls.Items.Add(CType(ctrl, BaseControl).ACTField)
        End If

        For Each ctr As Control In ctrl.Controls
            ProcessControlsRecursive(ctr)
        Next

    End Sub

#End Region

#Region " Look inside all of the containers, panels, and user controls "

    ''' <summary>
    ''' A control with no parent adds its own name. Under a parent, only picklist controls with a
    ''' non-empty name are added, while tab controls and the listed grid and combo types add
    ''' nothing. Every child is still visited either way.
    ''' </summary>
    Private Sub AddControl(ByVal ctr As System.Windows.Forms.Control, ByVal ctrParent As System.Windows.Forms.Control)

        Try
            If ctrParent Is Nothing Then
                ListBoxControls.Items.Add(ctr.Name)
            Else
                Select Case ctr.GetType.FullName
                    Case "Act.UI.TabPage.ActTabControl"
                    Case "Act.Shared.Windows.Forms.ActFlexGrid",
                         "Act.Shared.Windows.Forms.ThemedComboBoxButton",
                         "Act.Shared.Windows.Forms.ExtendedCheckedComboBox",
                         "Act.Shared.Windows.Forms.GenericComboBox"
                    Case "Act.UI.PickList.NuPicklistControl"
                        If ctr.Name <> "" Then
                            ListBoxControls.Items.Add(ctr.Name)
                        End If
                    Case Else
                End Select
            End If

            For Each c As Windows.Forms.Control In ctr.Controls
                AddControl(c, ctr)
            Next
        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region " Control Selected "

    ''' <summary>
    ''' This handles the double-click event despite its name. Setting DialogResult to OK before
    ''' closing lets the caller of ShowDialog know a selection was made.
    ''' </summary>
    Private Sub ListBoxControls_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxControls.DoubleClick
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ListBoxFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxFields.DoubleClick
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
