Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    ''' <summary>
    ''' The project's resources that its code names; the images are not in the sources, blank placeholders stand for them.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        ''' <summary>
        ''' The "refreshing" animation of the dashboard designer (a blank placeholder).
        ''' </summary>
        Friend ReadOnly Property ajax_loader_large() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(32, 32)
            End Get
        End Property
    End Module
End Namespace
