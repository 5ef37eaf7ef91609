Imports System.Windows.Forms.Design
Imports System.Windows.Forms
Imports System.ComponentModel.Design
Imports System.ComponentModel
Imports System.Drawing


Partial Public Class CustomTableDesigner
    Inherits System.Windows.Forms.Design.ControlDesigner

    Private components As System.ComponentModel.IContainer

    Private Delegate Sub ShowConfigDialogDelegate()

    Private DashboardControl As System.Windows.Forms.Control
    Private Preferences As Classes.Preferences_Impact
    Private PreferencesEntity As Classes.Preferences_View


    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' MyClass.New runs InitializeComponent first, so components exists before this
        ' designer joins the container.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            Dim holder As New Component
            AddHandler holder.Disposed, Sub(sender As Object, e As EventArgs) Me.Dispose()
            container.Add(holder)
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
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer.     
    'NOTE: The following procedure is required by the Component Designer.
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

    Public Overrides Sub DoDefaultAction()
        MyBase.DoDefaultAction()

        ShowConfigDialog()
    End Sub 'DoDefaultAction


    Public Overrides Sub Initialize(ByVal component As System.ComponentModel.IComponent)
        MyBase.Initialize(component)

        ' DirectCast throws InvalidCastException if the designed component is not a Control.
        Me.DashboardControl = DirectCast(component, Control)

        Dim pnl As New Panel
        pnl.BackColor = Color.Beige
        pnl.Dock = DockStyle.Top
        pnl.Visible = True
        Me.DashboardControl.Controls.Add(pnl)
        pnl.BringToFront()
        ' Adding the panel to components ties its lifetime to this designer, so Dispose
        ' releases it.
        components.Add(pnl)
    End Sub


    ''' <summary>
    ''' BeginInvoke queues the dialog on the control's message loop, so it opens only after this
    ''' call and the designer's placement of the new control return. This requires the control
    ''' to already have a window handle.
    ''' </summary>
    Public Overrides Sub InitializeNewComponent(ByVal defaultValues As System.Collections.IDictionary)
        MyBase.InitializeNewComponent(defaultValues)

        ' Runs the same way menu runs when clicked, same as dbl-click
        DashboardControl.BeginInvoke(New ShowConfigDialogDelegate(AddressOf Me.ShowConfigDialog))
    End Sub

End Class
