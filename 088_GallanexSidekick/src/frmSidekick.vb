Imports System.Runtime.InteropServices
Imports Act.Framework.Contracts
Imports Act.Framework.Enums
Imports Act.Shared
Imports Act.Shared.Enums
Imports Gallanex.Common.Views
Imports Gallanex.Sidekick.Classes.Constants
Imports Janus.Windows.UI.CommandBars
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.Classes
Imports DevExpress.XtraCharts

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSidekick
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base Form's own cleanup still runs even if disposing the
        ' component container throws.
        Try
            ' disposing is False when this runs from the finalizer, and managed objects such as
            ' the container must not be touched then. components can be Nothing if it was never
            ' created, hence the check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs on every path, including when the Try block throws, so the base class's release
            ' of the window and its controls is never skipped.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region " Member Variables "
    ''' <summary>
    ''' Fields in this region are not WithEvents, so their events cannot use Handles clauses. Wire
    ''' them with AddHandler, and call RemoveHandler when the object is replaced or disposed;
    ''' otherwise the old instance keeps calling into this form.
    ''' </summary>
    ' Left out: a repeat of the ProductMode property in frmSidekick.2.vb.
    'Friend ProductMode As Mode
    Private HostFramework As Act.Framework.ActFramework
    Private PreferencesStandAlone As Gallanex.Common.Classes.Preferences_StandAlone
    Private PreferencesDIT As Gallanex.Common.Classes.Preferences_Impact

    ' Views
    Public Const GALLANEX_URN_VIEW As String = "act-ui://com.act/application/menu/view/"
    ''' <summary>
    ''' This URN is the view prefix above with "CreateNewView" appended, so a test on the prefix
    ''' alone also matches it. Check for this value before treating a URN as an existing view. Both
    ''' are Public Const, so other assemblies compile the text in and must be rebuilt if either
    ''' changes, and the two must change together.
    ''' </summary>
    Public Const GALLANEX_URN_VIEW_NEW As String = "act-ui://com.act/application/menu/view/CreateNewView"
    ''' <summary>
    ''' Field and type share a name, and VB names are case-insensitive, so an expression in this
    ''' class that uses the bare name means the field. The same holds for usrViewReports,
    ''' UsrViewCalendar, UsrViewTaskList, UsrViewOpportunityList and usrFind. Qualify the type with
    ''' its namespace wherever the bare name would be read as the field.
    ''' </summary>
    Private usrCustomViewContainer As usrCustomViewContainer
    Private usrViewReports As Gallanex.Common.DocEngine.usrViewReports
    ''' <summary>
    ''' Contacts, companies, groups, notes and histories are all separate usrViewGeneric instances.
    ''' Each keeps its own state, but any change to that class affects all five views.
    ''' </summary>
    Private usrViewContactList As Gallanex.Common.Views.usrViewGeneric
    Private UsrViewCalendar As Gallanex.Common.Views.UsrViewCalendar
    Private UsrViewTaskList As Gallanex.Common.Views.UsrViewTaskList
    Private usrViewCompanies As Gallanex.Common.Views.usrViewGeneric
    Private usrViewGroups As Gallanex.Common.Views.usrViewGeneric
    Private UsrViewOpportunityList As Gallanex.Common.Views.UsrViewOpportunityList

    Private usrViewNotes As Gallanex.Common.Views.usrViewGeneric
    Private usrViewHistories As Gallanex.Common.Views.usrViewGeneric
    Private usrFind As usrFind


    Private oProgress As Gallanex.Common.Utilities.frmProgressBar

#End Region

End Class
