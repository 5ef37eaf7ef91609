' A progress bar that only adds a designer-visible Tooltip text. Setting that text stores it and
' repaints the bar.
Imports System.Windows
Imports System.Runtime.InteropServices
Imports Gallanex.Common.UI.ImpactControls
Imports Gallanex.Common.Classes._ComponentEditors
Imports Gallanex.Common.Toolkit
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Shared
Namespace CustomControls
    ''' <summary>
    ''' The toolbox shows the standard ProgressBar icon for this control.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ProgressBar))> _
    Public Class ProgressBarGallanex
        Inherits System.Windows.Forms.ProgressBar

        Private _ACTisRemovable As Boolean = True

        Private _tooltip As String = String.Empty
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Category("Custom")> _
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

    End Class
End Namespace
