' Lets the user choose how a given control docks within its parent and, when that control is named
' ShowToolbar or HideToolbar, whether the toolbar should show. The constructor stores the control
' and calls SetProperties, which highlights the button matching the control's current Dock value
' and shows or hides the check box. Each dock button click resets every button to white, sets the
' control's Dock at once and highlights the clicked button, so the change takes effect
' immediately. Callers can read DockState and ShowToolbar afterwards.
Imports Gallanex.Common.Utilities

Public Class wzdComponentPosition

    ''' <summary>
    ''' The control whose Dock property the buttons change directly; SetProperties reads its Dock
    ''' and Name, so it must be set before that call.
    ''' </summary>
    Private ctr As Control
    Private m_HostFramework As Act.Framework.ActFramework

#Region "Public Properties"

    ''' <summary>
    ''' The check box is shown and set only when the control's name is ShowToolbar or HideToolbar;
    ''' for any other name this code never sets it.
    ''' </summary>
    Public ReadOnly Property ShowToolbar() As Boolean
        Get
            Return chkToolbarVisible.Checked
        End Get
    End Property

    ''' <summary>
    ''' Reads the control's live Dock value rather than a stored copy, so it reflects the last dock
    ''' button clicked.
    ''' </summary>
    Public ReadOnly Property DockState() As DockStyle
        Get
            Return ctr.Dock
        End Get
    End Property

#End Region

#Region "Ctor"

    Public Sub New(ByVal hostFramework As Act.Framework.ActFramework, ByVal ctr As Control)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.m_HostFramework = hostFramework
        Me.ctr = ctr
        ' Must come after ctr is assigned, because SetProperties reads ctr.Dock and ctr.Name.
        SetProperties()

    End Sub

#End Region

#Region "Subs"

    Private Sub SetProperties()

        Try
            'set the position
            Select Case ctr.Dock

                Case DockStyle.Top
                    btnDockTop.Appearance.BackColor = SystemColors.ControlLight

                Case DockStyle.Left
                    btnDockLeft.Appearance.BackColor = SystemColors.ControlLight

                Case DockStyle.Fill
                    btnDockFill.Appearance.BackColor = SystemColors.ControlLight

                Case DockStyle.Right
                    btnDockRight.Appearance.BackColor = SystemColors.ControlLight

                Case DockStyle.Bottom
                    btnDockBottom.Appearance.BackColor = SystemColors.ControlLight

                Case DockStyle.None
                    btnDockNone.Appearance.BackColor = SystemColors.ControlLight

            End Select

            'only show the toolbar check box if the control is a toolbar
            If ctr.Name = "ShowToolbar" Or ctr.Name = "HideToolbar" Then
                ' For example, a control named ShowToolbar leaves the box checked, while one named
                ' HideToolbar leaves it unchecked.
                chkToolbarVisible.Checked = IIf(ctr.Name = "ShowToolbar", True, False)
                chkToolbarVisible.Visible = True
            Else
                chkToolbarVisible.Visible = False
            End If

        Catch ex As Exception
            ' Any exception, such as one from a null control, is logged rather than rethrown, so
            ' construction still completes.
            LogError.Write(ex, "SetProperties")
        End Try

    End Sub

    ''' <summary>
    ''' Used by every dock handler before it highlights its own button, so only one button stays
    ''' highlighted after a click.
    ''' </summary>
    Private Sub SetButtonDockOff()

        'set all buttons back to default colors
        btnDockTop.Appearance.BackColor = Color.White
        btnDockLeft.Appearance.BackColor = Color.White
        btnDockFill.Appearance.BackColor = Color.White
        btnDockRight.Appearance.BackColor = Color.White
        btnDockBottom.Appearance.BackColor = Color.White
        btnDockNone.Appearance.BackColor = Color.White

    End Sub


#End Region

#Region "Event Handlers"

    Private Sub btnDockTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockTop.Click

        SetButtonDockOff()
        ' Setting Dock here changes the control's layout straight away rather than when the form
        ' closes.
        ctr.Dock = DockStyle.Top
        btnDockTop.Appearance.BackColor = SystemColors.ControlLight

    End Sub

    Private Sub btnDockLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockLeft.Click

        SetButtonDockOff()
        ctr.Dock = DockStyle.Left
        btnDockLeft.Appearance.BackColor = SystemColors.ControlLight

    End Sub

    Private Sub btnDockFill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockFill.Click

        SetButtonDockOff()
        ctr.Dock = DockStyle.Fill
        btnDockFill.Appearance.BackColor = SystemColors.ControlLight

    End Sub

    Private Sub btnDockRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockRight.Click

        SetButtonDockOff()
        ctr.Dock = DockStyle.Right
        btnDockRight.Appearance.BackColor = SystemColors.ControlLight

    End Sub

    Private Sub btnDockBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockBottom.Click

        SetButtonDockOff()
        ctr.Dock = DockStyle.Bottom
        btnDockBottom.Appearance.BackColor = SystemColors.ControlLight

    End Sub

    Private Sub btnDockNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockNone.Click

        SetButtonDockOff()
        ctr.Dock = DockStyle.None
        btnDockNone.Appearance.BackColor = SystemColors.ControlLight

    End Sub

#End Region

End Class
