Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The plug-ins that waited for Classes' ACTAPPFunctions: at logon each asks its registration (the
''' trial's nag window shows, its close asks whether to use My Record: No), then adds its menu item.
''' </summary>
Public Class PluginJobsTests

    Private Shared ReadOnly Nag() As Object = {"frmNagRegistration", New Action(Of Form)(AddressOf Host.CloseNag), "MessageBox", DialogResult.No}

    Private Shared Function Histories(ByVal Data As String) As List(Of Act.Framework.Histories.History)
        Dim Fw As New Act.Framework.ActFramework
        Fw.LogOn(Data, "Alex Reed", "")
        Return Fw.Histories.GetHistories(Nothing, Fw.Contacts.GetMyRecord()).Cast(Of Act.Framework.Histories.History).ToList()
    End Function

    ''' <summary>HistoryButtons: its buttons join the contact's history toolbar; a click records that history for the contact.</summary>
    <Fact>
    Public Sub HistoryButtonRecordsHistoryForCurrentContact()
        Dim Prefs As New HistoryButtons.Preferences(Host.PreferenceFolder(GetType(HistoryButtons.HistoryButtons)))
        Prefs.SetValue("History.Button.1.Text", "Called")
        Prefs.SetValue("History.Button.1.HistoryName", "Call Completed")
        Prefs.SetValue("History.Button.1.OpenOnClick", "")
        Dim Data As String = Host.SampleCopy()
        Dim Before As Integer = Histories(Data).Count
        Host.OnWindows(Nag)
        Using App As Act.UI.ActApplication = Host.Start(GetType(HistoryButtons.HistoryButtons), Data)
            Host.Pump(1500)
            Assert.NotNull(Host.MenuItem(App, HistoryButtons.HistoryButtons.Gallanex_URN_ViewName))
            App.UIContactManager.ShowContact(App.ActFramework.Contacts.GetMyRecord())
            Dim Bar As ToolStrip = CType(Host.Find(Host.Find(App.CurrentView, "historyTab"), "toolStrip1"), ToolStrip)
            Dim Button As ToolStripItem = Bar.Items("btnUICustomBtn1")
            Assert.Equal("Called", Button.Text)
            Assert.NotNull(Bar.Items("btnUICustomBtn4"))
            Button.PerformClick()
        End Using
        Dim After = Histories(Data)
        Assert.Equal(Before + 1, After.Count)
        Assert.Contains(After, Function(H) H.HistoryType.Name = "Call Completed")
    End Sub

    ''' <summary>SDKExampleVB1: its Tools menu item opens its about box.</summary>
    <Fact>
    Public Sub SdkExampleMenuOpensAboutBox()
        Dim Seen As String = Nothing
        Using App As Act.UI.ActApplication = Host.Start(GetType(Gallanex.Custom.SDKExampleVB1.SDKExample), Host.SampleCopy())
            Host.OnWindows("frmAboutBox", New Action(Of Form)(Sub(F)
                                                                  Seen = F.Text
                                                                  F.DialogResult = DialogResult.OK
                                                              End Sub))
            Host.MenuItem(App, Gallanex.Custom.SDKExampleVB1.SDKExample.Gallanex_URN_ViewName).PerformClick()
        End Using
        Assert.Equal("About SDKExampleVB1", Seen)
    End Sub

    ''' <summary>DymoAct: its Dymo menu item opens the about window, which offers activation (the trial is not registered).</summary>
    <Fact>
    Public Sub DymoAboutOffersActivationInTrial()
        Dim CanActivate As Boolean = False
        Host.OnWindows(Nag)
        Using App As Act.UI.ActApplication = Host.Start(GetType(DymoAct.GallanexDymo), Host.SampleCopy())
            Host.Pump(1500)
            Host.OnWindows(New Object() {"frmAbout", New Action(Of Form)(Sub(F)
                                                                             CanActivate = Host.Find(F, "btnActivate").Enabled AndAlso Not Host.Find(F, "btnDeActivate").Enabled
                                                                             F.Close()
                                                                         End Sub)}.Concat(Nag).ToArray())
            Host.MenuItem(App, "act-ui://com.act/application/menu/tools/DYMOREPORTAbouts").PerformClick()
            Host.Pump(1500)
        End Using
        Assert.True(CanActivate)
    End Sub

    ''' <summary>DymoAct: the Labels button it adds to the contact detail toolbar opens the label window over the current contact.</summary>
    <Fact>
    Public Sub DymoPrintLabelsOpensLabelWindow()
        Dim Seen As String = Nothing
        Host.OnWindows(Nag)
        Using App As Act.UI.ActApplication = Host.Start(GetType(DymoAct.GallanexDymo), Host.SampleCopy())
            Host.Pump(1500)
            App.UIContactManager.ShowContact(App.ActFramework.Contacts.GetMyRecord())
            ' No DYMO printer is installed here: the window says so, then shows the default label.
            Host.OnWindows("MessageBox", DialogResult.OK, "frmDymo", New Action(Of Form)(Sub(F)
                                                                                                                        Seen = F.Text
                                                                                                                        F.Close()
                                                                                                                    End Sub))
            ' The button the plug-in adds to the contact detail view's toolbar.
            Dim Bar As ToolStrip = CType(App.Controls("Contact Detail Toolbar"), ToolStrip)
            Bar.Items("act-ui://com.act/application/menu/tools/DYMOREPORT").PerformClick()
        End Using
        Assert.Equal("Print 'ActTest'", Seen)
    End Sub

    ''' <summary>ImportNotes: its Tools menu item opens the notes import wizard.</summary>
    <Fact>
    Public Sub ImportNotesMenuOpensWizard()
        Dim Seen As String = Nothing
        Using App As Act.UI.ActApplication = Host.Start(GetType(Gallanex.Custom.ImportNotes.SDKExample), Host.SampleCopy())
            Host.OnWindows("frmImportNotes", New Action(Of Form)(Sub(F)
                                                                     Seen = F.Text
                                                                     F.Close()
                                                                 End Sub))
            Host.MenuItem(App, Gallanex.Custom.ImportNotes.SDKExample.Gallanex_URN_ViewName).PerformClick()
        End Using
        Assert.Equal("Import Wizard", Seen)
    End Sub

End Class
