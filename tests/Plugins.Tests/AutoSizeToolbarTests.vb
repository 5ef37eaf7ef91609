Imports System.Windows.Forms
Imports Xunit

Public Class AutoSizeToolbarTests

    Private Shared ReadOnly Nag() As Object = {"frmNagRegistration", New Action(Of Form)(AddressOf Host.CloseNag), "MessageBox", DialogResult.No}

    ''' <summary>
    ''' The host's window made AutoSize (as DPIFixer makes each window it sees activated): after Companies, then a
    ''' contact's detail view, the view's bar lies below the menu bar and shows DymoAct's Labels button.
    ''' </summary>
    <Fact>
    Public Sub ViewsBarUnderAutoSizeWindowIsBelowTheMenuBarWithItsItemsShown()
        Host.OnWindows(Nag)
        Using App As Act.UI.ActApplication = Host.Start(GetType(DymoAct.GallanexDymo), Host.SampleCopy())
            Host.Pump(1500)
            App.AutoSize = True
            Host.Pump(300)
            App.ExecuteCommand("act-ui://com.act/application/menu/view/companies")
            App.ExecuteCommand("act-ui://com.act/application/menu/view/contacts")
            Host.Pump(300)
            Dim Bar As ToolStrip = CType(App.Controls("Contact Detail Toolbar"), ToolStrip)
            Assert.True(Bar.Top >= App.MainMenuStrip.Bottom, "bar at " & Bar.Bounds.ToString() & ", menu bar at " & App.MainMenuStrip.Bounds.ToString())
            Dim Labels As ToolStripItem = Bar.Items("act-ui://com.act/application/menu/tools/DYMOREPORT")
            Assert.True(Labels.Visible AndAlso Bar.ClientRectangle.Contains(Labels.Bounds), "Labels at " & Labels.Bounds.ToString())
        End Using
    End Sub

End Class
