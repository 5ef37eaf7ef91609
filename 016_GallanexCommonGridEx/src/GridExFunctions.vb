' Two shared overloads that load grid layouts by forwarding to an overload taking a typed custom
' sub-entity manager.
Imports Janus.Windows.GridEX

Partial Public Class GridExFunctions
#Region " Variables & Constants "

    ''' <summary>
    ''' Tab-indented HTML table-row tags, each ending in CRLF.
    ''' </summary>
    Private Const OpenRow As String = "" + vbTab + vbTab + vbTab + "<TR>" + vbCrLf
    Private Const CloseRow As String = "" + vbTab + vbTab + vbTab + "</TR>" + vbCrLf

#End Region


#Region "Layout Manager - v4"




    Public Shared Sub GridExLoadLayouts(ByVal LayoutName As String, ByVal LayoutNameFactory As String, ByVal mGridEx As GridEX, ByVal HostFramework As Act.Framework.ActFramework)
        ' Supplies an empty data-member string and -1 as defaults; casting Nothing to the typed
        ' manager selects the typed overload.
        GridExLoadLayouts(LayoutName, LayoutNameFactory, mGridEx, HostFramework, String.Empty, -1, CType(Nothing, Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)))
    End Sub

    Public Shared Sub GridExLoadLayouts(ByVal LayoutFileName As String, ByVal LayoutNameFactory As String, ByVal mGridEx As GridEX, ByVal HostFramework As Act.Framework.ActFramework, ByVal sDataMembers As String, ByVal ACTDatabasesType As Object, ByVal EntityManager As Object)
        ' The cast keeps this call from resolving back to this Object overload; a non-matching
        ' manager type throws InvalidCastException.
        GridExLoadLayouts(LayoutFileName, LayoutNameFactory, mGridEx, HostFramework, sDataMembers, ACTDatabasesType, CType(EntityManager, Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)))
    End Sub


#End Region

End Class
