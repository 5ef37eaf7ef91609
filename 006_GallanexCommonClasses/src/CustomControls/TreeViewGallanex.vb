' A TreeView subclass that adds a designer-visible Tooltip string in the Custom category; setting
' it stores the text and requests a repaint.
Imports System.ComponentModel
Imports System.Drawing.Design


Namespace CustomControls
    <ToolboxBitmap(GetType(TreeView))>
    Public Class TreeViewGallanex
        Inherits Windows.Forms.TreeView
        Private _ACTisRemovable As Boolean = True

        Private _tooltip As String = String.Empty
        <Category("Custom"), Browsable(True)>
        Public Property Tooltip As String
            Get
                Return Me._tooltip
            End Get
            Set(ByVal value As String)
                Me._tooltip = value
                ' The repaint is requested on every assignment, even when the new value equals the
                ' old one.
                Me.Invalidate()
            End Set
        End Property

    End Class
End Namespace
