''' <summary>
''' Shows five social-networking tab settings, taken from the preferences object given to the
''' constructor, in the Gridex grid. On load it builds a three-column DataTable with one row per tab
''' (Tab1 to Tab5), binds it to Gridex and builds the grid's columns from that table.
''' </summary>
Public Class frmSocialNetworkTabs
    Private _Preferences_SocialNetworking As Common.Classes.Preferences_SocialNetworking

    Private Property Preferences As Common.Classes.Preferences_SocialNetworking
        Get
            Return _Preferences_SocialNetworking
        End Get
        Set(value As Common.Classes.Preferences_SocialNetworking)
            _Preferences_SocialNetworking = value
        End Set
    End Property

    Sub New(ByVal Preferences_SocialNetworking As Common.Classes.Preferences_SocialNetworking)

        ' This call is required by the designer.
        InitializeComponent()
        ' The Load handler reads Preferences, so it has to be set here; if it were Nothing, the
        ' first GetValue call in Load would fail.
        Preferences = Preferences_SocialNetworking
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub SocialNetwork_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim aTable As New DataTable("PrefTable")
        aTable.Columns.Add("Active", GetType(Boolean))
        aTable.Columns.Add("Text", GetType(String))
        aTable.Columns.Add("Date", GetType(String))
        ' Active is True only when the stored value compares equal to "TRUE", and any other value,
        ' empty included, gives False. The "Date" column holds the tab's NavString value.
        aTable.Rows.Add(IIf(Preferences.GetValue("Tab1Active") = "TRUE", True, False), Preferences.GetValue("Tab1Text"), Preferences.GetValue("Tab1NavString"))
        aTable.Rows.Add(IIf(Preferences.GetValue("Tab2Active") = "TRUE", True, False), Preferences.GetValue("Tab2Text"), Preferences.GetValue("Tab2NavString"))
        aTable.Rows.Add(IIf(Preferences.GetValue("Tab3Active") = "TRUE", True, False), Preferences.GetValue("Tab3Text"), Preferences.GetValue("Tab3NavString"))
        aTable.Rows.Add(IIf(Preferences.GetValue("Tab4Active") = "TRUE", True, False), Preferences.GetValue("Tab4Text"), Preferences.GetValue("Tab4NavString"))
        aTable.Rows.Add(IIf(Preferences.GetValue("Tab5Active") = "TRUE", True, False), Preferences.GetValue("Tab5Text"), Preferences.GetValue("Tab5NavString"))
        Gridex.SetDataBinding(aTable, "")
        Gridex.RetrieveStructure()
    End Sub

End Class
