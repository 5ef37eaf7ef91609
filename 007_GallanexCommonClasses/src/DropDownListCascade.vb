''' <summary>
''' Not the same type as the public DropDownListCascade in CustomControls; which one a bare name
''' resolves to depends on the imports in scope.
''' </summary>
Friend Class DropDownListCascade
    Inherits System.ComponentModel.Component

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' Runs the parameterless constructor first, so components exists before the container can
        ' dispose this instance.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally so base cleanup still runs even if disposing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

End Class
Namespace CustomControls
Public Class DropDownListCascade
    Inherits DropDownListGallanex

    Private Sub RefreshUI(ByVal sender As Object)
        Dim dd As String = "dd"
    End Sub

End Class

Public Class DropDownListLookupGallanex
    Inherits DropDownListGallanex

    Private Sub RefreshUI(ByVal sender As Object)
        Dim dd As String = "dd"
    End Sub

End Class
End Namespace
