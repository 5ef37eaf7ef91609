Imports System.IO

''' <summary>
''' The layout picker that a designed edit screen can hold (no folder declares it; written from its
''' callers, the entity edit forms, which find it among their controls). UpdateLayoutsDropDown lists the
''' *.dly layout files of the entity's folder and selects the current one; picking another raises
''' LayoutDropDownChanged with the bare file name, as usrPanelNavBarV2's layout drop-down does.
''' </summary>
Public Class usrLayoutDropdownImpact
    Inherits System.Windows.Forms.UserControl

    Public Delegate Sub LayoutFileNameHandler(ByVal LayoutFileName As String)
    Public Event LayoutDropDownChanged As LayoutFileNameHandler

    Private WithEvents cboLayouts As New System.Windows.Forms.ComboBox
    Private Loading As Boolean

    Public Sub New()
        cboLayouts.DropDownStyle = ComboBoxStyle.DropDownList
        cboLayouts.Dock = DockStyle.Fill
        Me.Controls.Add(cboLayouts)
        Me.Height = cboLayouts.Height
    End Sub

    ''' <summary>
    ''' Fills the list with the *.dly files of LayoutFolder (file names without extension) and selects
    ''' CurrentLayoutFileName (a full path, compared without case). Filling raises no change.
    ''' </summary>
    Public Sub UpdateLayoutsDropDown(ByVal EntityBindingSource As BindingSource, ByVal LayoutFolder As String, ByVal CurrentLayoutFileName As String)
        Loading = True
        Try
            cboLayouts.Items.Clear()
            If Directory.Exists(LayoutFolder) Then
                For Each f As FileInfo In New DirectoryInfo(LayoutFolder).GetFiles("*.dly")
                    Dim i As Integer = cboLayouts.Items.Add(New LayoutItem(f.Name))
                    If String.Equals(f.FullName, CurrentLayoutFileName, StringComparison.OrdinalIgnoreCase) Then cboLayouts.SelectedIndex = i
                Next
            End If
        Finally
            Loading = False
        End Try
    End Sub

    Private Sub cboLayouts_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboLayouts.SelectedIndexChanged
        If Loading OrElse cboLayouts.SelectedItem Is Nothing Then Return
        RaiseEvent LayoutDropDownChanged(CType(cboLayouts.SelectedItem, LayoutItem).FileName)
    End Sub

    Private Class LayoutItem
        Public ReadOnly FileName As String
        Public Sub New(ByVal FileName As String)
            Me.FileName = FileName
        End Sub
        Public Overrides Function ToString() As String
            Return Path.GetFileNameWithoutExtension(FileName)
        End Function
    End Class
End Class
