' Keeps a list of recent lookups and lets the navigation lookup control's three grids scroll by
' dragging. When the current opportunity changes while the opportunity detail view is shown, the
' handler finds or adds that opportunity's row in the first table of oDSLookups, stamps the lookup
' time, and moves GridEX_Previous to its first row. The three MouseMove handlers share one
' pattern: with touch scrolling on and the left button held, each shifts its grid's first visible
' row so the list follows the pointer. BackgroundGeoCodeArgs is a plain holder for two latitude
' and two longitude values.
Imports Act.UI
Imports Act.Shared.Collections
Imports Infragistics.Win.UltraWinExplorerBar
Imports Act.UI.ActApplication
Imports Act.Framework.MutableEntities
Imports Act.Framework
Imports Act.Framework.Common
Imports Gallanex.Common.Views
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit
Imports Janus.Windows.GridEX
Imports System.Runtime.InteropServices
Imports Gallanex.Common.Utilities

Partial Public Class usrNavLookup
    Inherits System.Windows.Forms.UserControl

#Region "events"

    ''' <summary>
    ''' Members carry explicit values, so integer casts to and from these enums keep the same
    ''' meaning even if the members are reordered.
    ''' </summary>
    Public Enum PanelName
        Previous = 0
        Favorites = 1
        Radius = 2
    End Enum
    ''' <summary>
    ''' Miles is 0, so it is also the default of an unset field of this type.
    ''' </summary>
    Public Enum DistanceUnit
        Miles = 0
        Kilometers = 1
        NauticalMiles = 2
    End Enum
#End Region

    ''' <summary>
    ''' Rows are matched on ENTITYID compared as strings, so this handler adds at most one row per
    ''' opportunity. A matching row is refreshed in place and committed with AcceptChanges, while
    ''' only a newly added row triggers SaveLookupXML.
    ''' </summary>
    Private Sub LookupManager_CurrentOpportunityChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            ' Reacts only while the opportunity detail view is current; in other views the list is
            ' left unchanged.
            If HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" Then
                Dim lIsNew As Boolean = True

                For Each drSearch As DataRow In oDSLookups.Tables(0).Rows
                    If drSearch("ENTITYID").ToString = HostApplication.ApplicationState.CurrentOpportunity.ID.ToString Then
                        drSearch.Item("LookupDate") = Date.Now
                        drSearch.Item("LookupType") = "OPPORTUNITY"
                        ' DisplayTime is the lower-cased short time of LookupDate, e.g. 2:05 PM
                        ' becomes 2:05 pm under a culture that uses that format.
                        drSearch.Item("DisplayTime") = drSearch.Item("LookupDate").toshorttimestring.ToString.ToLower
                        drSearch.AcceptChanges()
                        lIsNew = False
                        Exit For
                    End If
                Next
                If lIsNew Then
                    Dim drNew As DataRow = oDSLookups.Tables(0).NewRow
                    drNew.Item("FullName") = HostApplication.ApplicationState.CurrentOpportunity.Name
                    drNew.Item("CompanyName") = HostApplication.ApplicationState.CurrentOpportunity.ContactNames
                    ' The Phone column holds the opportunity's days open and its estimated close
                    ' date, e.g. 12 days open gives "12 " followed by the short date; "n0" adds
                    ' group separators from 1,000 up.
                    drNew.Item("Phone") = HostApplication.ApplicationState.CurrentOpportunity.DaysOpen.ToString("n0") & " " & HostApplication.ApplicationState.CurrentOpportunity.EstimatedCloseDate.ToShortDateString
                    drNew.Item("LookupDate") = Date.Now
                    drNew.Item("DisplayTime") = drNew.Item("LookupDate").toshorttimestring.ToString.ToLower

                    ' Built from the two columns just set, e.g. contact names "A, B" and
                    ' opportunity name "Q3" give "A, B [Q3 ]", with a space before the closing
                    ' bracket.
                    drNew.Item("DisplayName") = drNew.Item("CompanyName") + " [" + drNew.Item("FullName") + " ]"
                    drNew.Item("LookupType") = "OPPORTUNITY"
                    drNew.Item("COLORINLIST") = -1
                    drNew.Item("ENTITYID") = HostApplication.ApplicationState.CurrentOpportunity.ID
                    oDSLookups.Tables(0).Rows.Add(drNew)
                    SaveLookupXML()
                End If
                ' Runs for both new and refreshed entries: it makes the first grid row current and
                ' scrolls it into view.
                GridEX_Previous.Row = 0
                GridEX_Previous.EnsureVisible(0)
            End If
        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_CurrentCompanyChanged")
        End Try
    End Sub

    Private Sub GridEX_Previous_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Previous.MouseMove
        Try
            ' Dragging with the left button scrolls instead of selecting. The offset between the
            ' row under the pointer and the current row is subtracted from FirstRow, e.g. FirstRow
            ' 10, current row 5 and pointer over row 7 give FirstRow 8. A negative position (off
            ' any row) or the current row itself changes nothing.
            If (IsWindowsTouchScroll AndAlso e.Button = MouseButtons.Left) Then
                Dim rowIndex As Integer = GridEX_Previous.RowPositionFromPoint(e.X, e.Y)
                If rowIndex > -1 AndAlso rowIndex <> GridEX_Previous.Row Then
                    GridEX_Previous.FirstRow = GridEX_Previous.FirstRow - (rowIndex - GridEX_Previous.Row)
                End If
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "GridEX_Previous_MouseMove")
        End Try
    End Sub
    Private Sub GridEX_Favorites_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Favorites.MouseMove
        Try
            ' Same drag-to-scroll rule as GridEX_Previous, applied to the favorites grid.
            If (IsWindowsTouchScroll AndAlso e.Button = MouseButtons.Left) Then
                Dim rowIndex As Integer = GridEX_Favorites.RowPositionFromPoint(e.X, e.Y)
                If rowIndex > -1 AndAlso rowIndex <> GridEX_Favorites.Row Then
                    GridEX_Favorites.FirstRow = GridEX_Favorites.FirstRow - (rowIndex - GridEX_Favorites.Row)
                End If
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "GridEX_Favorites_MouseMove")
        End Try
    End Sub
    Private Sub GridEX_Radius_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Radius.MouseMove
        Try
            ' Same drag-to-scroll rule as GridEX_Previous, applied to the radius grid.
            If (IsWindowsTouchScroll AndAlso e.Button = MouseButtons.Left) Then
                Dim rowIndex As Integer = GridEX_Radius.RowPositionFromPoint(e.X, e.Y)
                If rowIndex > -1 AndAlso rowIndex <> GridEX_Radius.Row Then
                    GridEX_Radius.FirstRow = GridEX_Radius.FirstRow - (rowIndex - GridEX_Radius.Row)
                End If
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "GridEX_Radius_MouseMove")
        End Try
    End Sub

End Class

''' <summary>
''' Holds two latitudes and two longitudes as doubles, each 0 until set; the properties store
''' whatever is passed, with no check on range or order.
''' </summary>
Public Class BackgroundGeoCodeArgs
    Private _fromLat As Double
    Private _toLat As Double
    Private _fromLong As Double
    Private _toLong As Double

    Public Sub New()
    End Sub

    Public Property fromLat() As Double
        Get
            Return _fromLat
        End Get
        Set(ByVal value As Double)
            _fromLat = value
        End Set
    End Property

    Public Property toLat() As Double
        Get
            Return _toLat
        End Get
        Set(ByVal value As Double)
            _toLat = value
        End Set
    End Property

    Public Property fromLong() As Double
        Get
            Return _fromLong
        End Get
        Set(ByVal value As Double)
            _fromLong = value
        End Set
    End Property

    Public Property toLong() As Double
        Get
            Return _toLong
        End Get
        Set(ByVal value As Double)
            _toLong = value
        End Set
    End Property
End Class
