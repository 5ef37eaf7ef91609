Imports System.ComponentModel
Namespace CustomControls

    ''' <summary>
    ''' Holds the e-mail domains to skip. It inherits Panel directly, not PanelGallanex, so it has no
    ''' clear button and no default back color.
    ''' </summary>
    <ToolboxBitmap(GetType(DevExpress.XtraBars.PopupMenu))>
    Public Class PanelEmailListByURLGallanex : Inherits Panel

        ''' <summary>
        ''' Semicolon-separated domain suffixes, each starting with "@".
        ''' </summary>
        Private _URLSToSKip As String = "@mail.com;@myspace.com;@aol.com;@gmail.com;@hotmail.com;@yahoo.com;@outlook.com;@Me.com"
        Private _RunDesignerWizard As Boolean = True

        <Browsable(False)>
        Public Property RunDesignerWizard As Boolean
            Get
                Return _RunDesignerWizard
            End Get
            Set(value As Boolean)
                _RunDesignerWizard = value
            End Set
        End Property

        <Browsable(False)>
        Public ReadOnly Property RunDesignerWizardName As String
            Get
                Return "EditorURLsToSkip"
            End Get
        End Property

        ''' <summary>
        ''' Same recursion as the other panels: nested children raise ControlAdded here as well.
        ''' </summary>
        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            If e.Control.HasChildren Then
                For Each ctl As Control In e.Control.Controls
                    OnControlAdded(New ControlEventArgs(ctl))
                Next
            End If
            MyBase.OnControlAdded(e)
        End Sub


    End Class
End Namespace
