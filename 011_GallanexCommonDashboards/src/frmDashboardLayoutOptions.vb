' Shows dashboard layout options in a dialog, with each public property reading and writing one
' control directly, so nothing is kept apart from what the controls show. Callers set the
' properties to fill the form before showing it and read them back once it closes. The constructor
' builds the controls, keeps the framework and preferences objects it is given, and loads the
' three security dropdowns with every SecurityRoles value before any of those properties can be
' set.
Imports Gallanex.Common.Classes

Public Class frmDashboardLayoutOptions

    Private HostFramework As Act.Framework.ActFramework
    Private PreferencesDashboard As Gallanex.Common.Classes.Preferences_Dashboard

    ''' <summary>
    ''' Returns the text box contents as typed, so it can be empty, and a value set here shows in
    ''' the box.
    ''' </summary>
    Public Property Tablename As String
        Get
            Return TextBox1.Text
        End Get
        Set(value As String)
            TextBox1.Text = value
        End Set
    End Property

    Public Property PullTopLevelEntity As Boolean
        Get
            Return chkPullTopLevelEntity.Checked
        End Get
        Set(value As Boolean)
            chkPullTopLevelEntity.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Setting one of these radio properties to False only clears that button and does not check
    ''' another.
    ''' </summary>
    Public Property UseContact As Boolean
        Get
            Return radContact.Checked
        End Get
        Set(value As Boolean)
            radContact.Checked = value
        End Set
    End Property

    Public Property UseCompany As Boolean
        Get
            Return radCompany.Checked
        End Get
        Set(value As Boolean)
            radCompany.Checked = value
        End Set
    End Property

    Public Property UseGroup As Boolean
        Get
            Return radGroup.Checked
        End Get
        Set(value As Boolean)
            radGroup.Checked = value
        End Set
    End Property

    Public Property UseOpportunity As Boolean
        Get
            Return radOpportunity.Checked
        End Get
        Set(value As Boolean)
            radOpportunity.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' SelectedItem is an Object that is converted to SecurityRoles on return; a value set here is
    ''' selected only if it is among the enum values bound in the constructor.
    ''' </summary>
    Public Property SecurityEdit As Gallanex.Common.Reporting.Data.SecurityRoles
        Get
            Return cboSecurityEdit.SelectedItem
        End Get
        Set(value As Gallanex.Common.Reporting.Data.SecurityRoles)
            cboSecurityEdit.SelectedItem = value
        End Set
    End Property

    Public Property SecurityView As Gallanex.Common.Reporting.Data.SecurityRoles
        Get
            Return cboSecurityView.SelectedItem
        End Get
        Set(value As Gallanex.Common.Reporting.Data.SecurityRoles)
            cboSecurityView.SelectedItem = value
        End Set
    End Property

    Public Property SecurityDesign As Gallanex.Common.Reporting.Data.SecurityRoles
        Get
            Return cboSecurityDesign.SelectedItem
        End Get
        Set(value As Gallanex.Common.Reporting.Data.SecurityRoles)
            cboSecurityDesign.SelectedItem = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the position in the list rather than a value, and is -1 when nothing is selected;
    ''' setting an index outside -1 to the item count minus one throws.
    ''' </summary>
    Public Property FilterBarPlacement As Integer
        Get
            Return cboFilterBarPlacement.SelectedIndex
        End Get
        Set(value As Integer)
            cboFilterBarPlacement.SelectedIndex = value
        End Set
    End Property

    Public Property Showheader As Boolean
        Get
            Return chkShowheader.Checked
        End Get
        Set(value As Boolean)
            chkShowheader.Checked = value
        End Set
    End Property

    Public Property ShowFooter As Boolean
        Get
            Return chkShowFooter.Checked
        End Get
        Set(value As Boolean)
            chkShowFooter.Checked = value
        End Set
    End Property

    Public Property BorderDashboard As Boolean
        Get
            Return chkBorderDashboard.Checked
        End Get
        Set(value As Boolean)
            chkBorderDashboard.Checked = value
        End Set
    End Property

    Public Property BorderChart As Boolean
        Get
            Return chkBorderChart.Checked
        End Get
        Set(value As Boolean)
            chkBorderChart.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Expects both arguments from the caller and keeps them in fields for the life of the form.
    ''' </summary>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal PreferencesDashboard As Gallanex.Common.Classes.Preferences_Dashboard)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


        'Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.PreferencesDashboard = PreferencesDashboard

        'Add our items to the permission dropdowns
        cboSecurityView.DataSource = [Enum].GetValues(GetType(Gallanex.Common.Reporting.Data.SecurityRoles))
        ' Each dropdown binds to its own array from a separate GetValues call, because controls
        ' bound to one shared list on the same binding context keep a single selection in step.
        cboSecurityEdit.DataSource = [Enum].GetValues(GetType(Gallanex.Common.Reporting.Data.SecurityRoles))
        cboSecurityDesign.DataSource = [Enum].GetValues(GetType(Gallanex.Common.Reporting.Data.SecurityRoles))
    End Sub

End Class
