' Dialog that collects free text. The constructor makes the text box usable, OK closes the form,
' and the caller reads the entered text through GetNoteText once the dialog has closed.
Imports Act.Framework
Imports Act.Framework.BLL
Imports Act.Framework.DAL
Imports Gallanex.Common.BLL.Securities

Public Class frmSelectNote

#Region "constructors"

    Public Sub New(ByVal HostFramework As ActFramework)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        txtNoteText.Enabled = True
        txtNoteText.Visible = True
    End Sub
#End Region

#Region "Properties"

    Public ReadOnly Property GetNoteText() As String
        Get
            ' Returned exactly as typed, so it may be an empty string.
            Return txtNoteText.Text
        End Get

    End Property

#End Region

#Region "Events"
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        Me.Close()

    End Sub
#End Region
    
End Class
