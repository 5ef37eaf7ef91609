' Extends the Windows Forms Timer with a designer-editable Tooltip string and leaves its timing
' behaviour unchanged.
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace CustomControls
''' <summary>
''' Reuses the standard Timer toolbox icon.
''' </summary>
<ToolboxBitmap(GetType(Timer))> _
Public Class TimerGallanex
    Inherits Timer

    Public Sub New()
    End Sub
    Private _ACTisRemovable As Boolean = True

    Private _tooltip As String = String.Empty
    ''' <summary>
    ''' Starts empty, and the setter stores any value as given, including Nothing.
    ''' </summary>
    <Browsable(True), _
   Category("Custom")> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(value As String)
            _tooltip = value
        End Set
    End Property

End Class
End Namespace
