Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The Impact plug-in class and its contact detail buttons, as the host's start joins the plug-in
''' (ActHost.exe in an application domain of its own, as in ImpactTests).
''' </summary>
Public Class ContactFieldButtonsLayoutTests

    ''' <summary>
    ''' Behind the licence check, with the phone and e-mail buttons switched on: the contact detail view shown, then a
    ''' built-in layout loaded in it (the plug-in puts its buttons on the view again): each phone and e-mail field keeps
    ''' one button beside it, and its width.
    ''' </summary>
    <Fact>
    Public Sub LayoutLoadedKeepsOneButtonBesideEachField()
        Dim Noted As String()() = DomainHand.Run(Of LayoutHand, String()())(Host.SampleCopy(), Sub(Hand) Hand.Arm(), Function(Hand) {Hand.Shown, Hand.Loaded})
        Assert.Contains("UiBtnGallanexPhoneTBL_CONTACT.BUSINESS_PHONE", Noted(0))
        Assert.Contains("UiBtnGallanexEmailTBL_CONTACT.BUSINESS_EMAIL", Noted(0))
        Assert.Equal(Noted(0), Noted(1))
    End Sub

End Class

''' <summary>
''' A user's hand in the host's application domain: behind the licence check (as DetailHand goes), with the buttons
''' switched on, it shows the contact detail view, notes the plug-in's buttons and the widths of the fields they sit
''' beside, loads a built-in layout (the host's LayoutLoaded) and notes them again.
''' </summary>
Public Class LayoutHand
    Inherits DomainHand

    Public Shown, Loaded As String()

    Protected Overrides Sub Use(ByVal App As Act.UI.ActApplication)
        FindPlugin(App)
        Switch(Value("Preferences"), "PhoneButtonSwitch")
        Switch(Value("Preferences"), "EmailButtonSwitch")
        Invoke("AddhandlersToolkit")
        App.UIContactManager.ShowDetailView()
        Shown = Note(App)
        Dim LayoutLoaded As [Delegate] = CType(GetType(Act.UI.ActApplicationState).GetField("LayoutLoaded", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(App.ApplicationState), [Delegate])
        LayoutLoaded.DynamicInvoke(New Act.UI.LayoutDesigner.LayoutFileInfo With {.layoutType = Act.UI.LayoutDesigner.LayoutType.BuiltIn})
        Loaded = Note(App)
    End Sub

    ''' <summary>The plug-in's buttons on the view, by name, and the width of each field control that has one.</summary>
    Private Shared Function Note(ByVal App As Act.UI.ActApplication) As String()
        Dim All As List(Of Control) = Controls(App.CurrentView).ToList()
        Dim Buttons As List(Of String) = All.Where(Function(C) TypeOf C Is Button AndAlso C.Name.StartsWith("UiBtnGallanex")).Select(Function(B) B.Name).ToList()
        Dim Fields As IEnumerable(Of String) = All.OfType(Of Act.UI.PickList.NuPicklistControl)().Where(Function(P) Buttons.Exists(Function(B) B.EndsWith(P.FieldName))).Select(Function(P) P.FieldName & "=" & P.Width)
        Return Buttons.OrderBy(Function(B) B).Concat(Fields.OrderBy(Function(F) F)).ToArray()
    End Function

    Private Shared Function Controls(ByVal Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control)().SelectMany(Function(C) {C}.Concat(Controls(C)))
    End Function

End Class
