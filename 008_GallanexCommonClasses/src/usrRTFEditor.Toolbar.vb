''' <summary>
''' The part of usrRTFEditor that no folder holds, written from its callers (Components'
''' RichEditControlBaseGallanex.ShowToolbar, the RichTextBoxGallanex fields of SQLErrorForm and of
''' Views' rule editor): whether the top toolbar shows.
''' </summary>
Partial Public Class usrRTFEditor
    Private _extenedToolbar As Boolean = True

    <System.ComponentModel.Category("Layout")>
    <System.ComponentModel.DefaultValue(True)>
    <System.ComponentModel.Description("Specifies if top toolbar visible.")>
    Public Property ExtenedToolbar As Boolean
        Get
            Return _extenedToolbar
        End Get
        Set(value As Boolean)
            _extenedToolbar = value
            Me.TopRebar1.Visible = value
        End Set
    End Property
End Class
