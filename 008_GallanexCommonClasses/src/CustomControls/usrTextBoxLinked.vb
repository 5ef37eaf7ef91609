Namespace CustomControls
    ''' <summary>
    ''' The base of the link boxes (TextBoxLinkedGallanex, FilePickerGallanex, FolderPickerGallanex;
    ''' no folder holds it, written from them): a masked text box whose text is a link of the kind
    ''' LinkType names. Filled, it shows as a link; a double-click opens it (the file or folder, or a
    ''' new e-mail to the address).
    ''' </summary>
    Public Class usrTextBoxLinked
        Inherits System.Windows.Forms.MaskedTextBox

        Public Enum LinkTypes
            None = 0
            File = 1
            Folder = 2
            Email = 3
        End Enum

        Private _linkType As LinkTypes = LinkTypes.None
        Private ReadOnly _plainFont As Font

        Public Sub New()
            MyBase.New()
            _plainFont = Me.Font
        End Sub

        <System.ComponentModel.Category("Behavior")>
        Public Property LinkType As LinkTypes
            Get
                Return _linkType
            End Get
            Set(value As LinkTypes)
                _linkType = value
                ShowAsLink()
            End Set
        End Property

        ''' <summary>The text as the link opens it: a mailto: address for e-mail, the path otherwise.</summary>
        Public ReadOnly Property LinkTarget As String
            Get
                Dim t As String = Me.Text.Trim
                If t = String.Empty OrElse _linkType = LinkTypes.None Then Return String.Empty
                If _linkType = LinkTypes.Email AndAlso Not t.StartsWith("mailto:", StringComparison.OrdinalIgnoreCase) Then Return "mailto:" & t
                Return t
            End Get
        End Property

        Private Sub ShowAsLink()
            Dim isLink As Boolean = _linkType <> LinkTypes.None AndAlso Me.Text.Trim <> String.Empty
            Me.ForeColor = If(isLink, Color.Blue, SystemColors.WindowText)
            Me.Font = If(isLink, New Font(_plainFont, FontStyle.Underline), _plainFont)
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            ShowAsLink()
        End Sub

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            Dim target As String = LinkTarget
            If target = String.Empty Then Return
            Try
                If _linkType = LinkTypes.File AndAlso Not IO.File.Exists(target) Then Return
                If _linkType = LinkTypes.Folder AndAlso Not IO.Directory.Exists(target) Then Return
                Process.Start(target)
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "usrTextBoxLinked:Open")
            End Try
        End Sub
    End Class
End Namespace
