Namespace Global.Gallanex.UI.Toolkit.HookForms

    ''' <summary>The window a LocalACTHook event is about (Control.FromHandle(Handle) finds its form or control).</summary>
    Public Class ACTEventArgs
        Inherits EventArgs

        Private ReadOnly _Handle As IntPtr

        Public Sub New(ByVal Handle As IntPtr)
            _Handle = Handle
        End Sub

        Public ReadOnly Property Handle() As IntPtr
            Get
                Return _Handle
            End Get
        End Property

    End Class

End Namespace
