' Part of a user control: stores, per current database, the custom table name used for projects in
' a preference setting, and declares two designer labels.
#Region " Imports "

Imports Gallanex.Common.DocEngine.UI
Imports Act.UI.Forms
Imports Janus.Windows.CalendarCombo
Imports Act.Framework.Collections
Imports Gallanex.UI.Designer
Imports Gallanex.Common.UI
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities
Imports Act.UI.Core
Imports Gallanex.Common.Classes.Statements
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit.EstimatorData
Imports Gallanex.Common.WebService
Imports Gallanex.Common
Imports Gallanex.Common.Toolkit
Imports Janus.Windows.Schedule
Imports Janus.Data
Imports Gallanex.Common.Toolkit.ClipboardItems
Imports Janus.Windows.FilterEditor
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports Janus.Windows.GridEX.EditControls
Imports Gallanex.Common.Data
Imports DevExpress.Utils
Imports Janus.Windows.Schedule.Live
Imports Janus.Windows.Common
Imports Gallanex.Common.Classes.Contacts

#End Region


Partial Public Class usrAboutCalendar
    Inherits System.Windows.Forms.UserControl

    Public Property EntityNameProject() As String
        Get
            Dim strEntityName As String = String.Empty
            ' The key is the current database name followed by ".Project.CustomTable", so each
            ' database keeps its own value; for a database named Sales the key is
            ' "Sales.Project.CustomTable".
            strEntityName = PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".Project.CustomTable")
            ' VB string equality treats Nothing as equal to String.Empty, so a missing or empty
            ' setting returns this placeholder name.
            If strEntityName = String.Empty Then strEntityName = "Empty_EntityNameProject"
            Return strEntityName
        End Get
        Set(ByVal value As String)
            ' Builds the same per-database key as the getter, so both address one setting per
            ' database.
            PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".Project.CustomTable", value)
        End Set
    End Property
#Region " Designer - Declarations "

    ''' <summary>
    ''' WithEvents lets Handles clauses in the partial class bind these labels' events.
    ''' </summary>
    Private WithEvents Label19 As System.Windows.Forms.Label
    Private WithEvents Label47 As System.Windows.Forms.Label

#End Region

End Class
