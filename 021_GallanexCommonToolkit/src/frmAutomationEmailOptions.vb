' A dialog that gathers e-mail settings for an automation run: recipient, Cc, Bcc, subject, body
' and attachment name, each exposed as a string property backed by a form control. The constructor
' fills the recipient combo with the column names of a supplied DataTable. The recipient can then
' be a typed address or a chosen column, and two radio buttons switch which of those controls is
' enabled. A Boolean constructor argument sizes the body box and decides whether the
' attachment-name controls stay enabled.
Imports Gallanex.Common.Utilities

Public Class frmAutomationEmailOptions

#Region "Public Properties"

    Public Property EMAILTo() As String
        Get
            If radEmailText.Checked Then
                If Not txtEMAILTo Is Nothing Then
                    Return txtEMAILTo.Text
                Else
                    Return ""
                End If
            Else
                Return cboEMAILTo.SelectedItem.Text
            End If
        End Get
        Set(ByVal value As String)
            If value = String.Empty Then
                cboEMAILTo.SelectedIndex = 0
            Else
                If value.Contains("@") Then
                    txtEMAILTo.Text = value
                    radEmailText.Checked = True
                    radEmailField.Checked = False
                Else
                    ' The loop then selects the first item whose text exactly equals the value. If
                    ' none matches, the selection is whatever the SelectedValue assignment left.
                    cboEMAILTo.SelectedValue = value
                    For Each itm As Janus.Windows.EditControls.UIComboBoxItem In cboEMAILTo.Items
                        If itm.Text = value Then
                            cboEMAILTo.SelectedItem = itm
                            Exit For
                        End If
                    Next
                    radEmailText.Checked = False
                    radEmailField.Checked = True
                End If
            End If
        End Set
    End Property

    Public Property EMAILCc() As String
        Get
            Return txtEMAILCc.Text
        End Get
        Set(ByVal value As String)
            txtEMAILCc.Text = value
        End Set
    End Property

    Public Property EMAILBcc() As String
        Get
            Return txtEMAILBcc.Text
        End Get
        Set(ByVal value As String)
            txtEMAILBcc.Text = value
        End Set
    End Property

    Public Property EMAILAttachmentName() As String
        Get
            Return txtEMAILAttachmentName.Text
        End Get
        Set(ByVal value As String)
            txtEMAILAttachmentName.Text = value
        End Set
    End Property

    Public Property EMAILSubject() As String
        Get
            Return txtEMAILSubject.Text
        End Get
        Set(ByVal value As String)
            txtEMAILSubject.Text = value
        End Set
    End Property

    Public Property EMAILBodyText() As String
        Get
            Return txtEMAILBody.Text
        End Get
        Set(ByVal value As String)
            txtEMAILBody.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Shares txtEMAILBody with EMAILBodyText, so setting either property changes both.
    ''' </summary>
    Public Property EMAILBodyHTML() As String
        Get
            Return txtEMAILBody.Text
        End Get
        Set(ByVal value As String)
            txtEMAILBody.Text = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Set once in the constructor and read only by PopulateUI.
    ''' </summary>
    Dim CurrentTable As System.Data.DataTable
    Public Sub New(ByVal tb As System.Data.DataTable, ByVal EMAILRadAsBody As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        Try
            ' Must be assigned before PopulateUI, which iterates its columns.
            CurrentTable = tb
            PopulateUI()
            ' True gives a 138-pixel-high body and disables the attachment-name field and its
            ' labels. False gives a 360-pixel-high body and leaves those controls as designed.
            If EMAILRadAsBody Then
                txtEMAILBody.Size = New System.Drawing.Size(751, 138)
                Label6.Enabled = False
                txtEMAILAttachmentName.Enabled = False
                Label9.Enabled = False
            Else
                txtEMAILBody.Size = New System.Drawing.Size(751, 360)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ' Errors are both shown to the user and written to the log under this fixed tag.
            LogError.Write(ex, "frmRunEmailBody:SetValues")
        End Try
    End Sub

    Private Sub PopulateUI()
        Try
            ' Adds one combo item per column, in column order, then selects the first. Any
            ' exception here is caught and discarded, so construction continues.
            For Each col As DataColumn In CurrentTable.Columns
                cboEMAILTo.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem(col.ColumnName))
            Next
            cboEMAILTo.SelectedIndex = 0
        Catch ex As Exception

        End Try

    End Sub

    Private Sub uibtnInsertFieldSubject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnInsertFieldSubject.Click
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub uibtnInsertFieldHTML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnInsertFieldHTML.Click
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every change of the radio, whether it becomes checked or unchecked, and sets the
    ''' enabled state without reading Checked.
    ''' </summary>
    Private Sub radEmailText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radEmailText.CheckedChanged
        txtEMAILTo.Enabled = True
        cboEMAILTo.Enabled = False
    End Sub

    Private Sub radEmailField_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radEmailField.CheckedChanged
        txtEMAILTo.Enabled = False
        cboEMAILTo.Enabled = True
    End Sub
End Class
