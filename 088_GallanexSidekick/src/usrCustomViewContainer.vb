''' <summary>
''' Written: the Sidekick's container of custom-table views (no folder holds it). Its controls are
''' usrCustomViewControl views, one per custom table shown.
''' </summary>
Public Class usrCustomViewContainer
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()
        Me.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>Saves the preferences of each view.</summary>
    Public Sub SavePreferences()
        For Each o As usrCustomViewControl In Me.Controls
            If o.usrViewGeneric IsNot Nothing Then o.usrViewGeneric.SavePreferences(True)
        Next
    End Sub

    ''' <summary>Refreshes the list of the view on show.</summary>
    Public Sub RefreshList()
        For Each o As usrCustomViewControl In Me.Controls
            If o.Visible AndAlso o.usrViewGeneric IsNot Nothing Then o.usrViewGeneric.RefreshList(True)
        Next
    End Sub

    ''' <summary>The grid of the view of the custom table EntityName, or Nothing.</summary>
    Public Function GetGridExControl(ByVal EntityName As String) As Janus.Windows.GridEX.GridEX
        For Each o As usrCustomViewControl In Me.Controls
            If o.EntityName.ToUpper = EntityName.ToUpper Then Return FindGrid(o)
        Next
        Return Nothing
    End Function

    Private Shared Function FindGrid(ByVal parent As Control) As Janus.Windows.GridEX.GridEX
        For Each c As Control In parent.Controls
            If TypeOf c Is Janus.Windows.GridEX.GridEX Then Return CType(c, Janus.Windows.GridEX.GridEX)
            Dim g As Janus.Windows.GridEX.GridEX = FindGrid(c)
            If g IsNot Nothing Then Return g
        Next
        Return Nothing
    End Function

End Class
