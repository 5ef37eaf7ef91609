' Gives the grid layout loader a set of shorter overloads, each filling in defaults and handing
' off to a longer one until the nine-argument form is reached. The four-argument form passes
' through the typed entity-manager overload and then the virtual-mode overload. A call such as
' GridExLoadLayouts(name, factory, grid, framework) therefore arrives with an empty string, -1,
' Nothing, False and ImpactV5 after its own four arguments. Only the overload that takes a style
' skips the middle steps and keeps the caller's style. The two row constants hold tab-indented
' HTML table row tags.
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx.Filters
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Janus.Windows.GridEX.EditControls

Partial Public Class GridExFunctions
    ''' <summary>
    ''' Three tabs of indent and a trailing CRLF, so each emitted row tag sits on its own line
    ''' inside the table markup.
    ''' </summary>
    Private Const OpenRow As String = vbTab & vbTab & vbTab & "<TR>" & vbCrLf
    Private Const CloseRow As String = vbTab & vbTab & vbTab & "</TR>" & vbCrLf

    Public Overloads Shared Sub GridExLoadLayouts(ByVal LayoutName As String, _
                                      ByVal LayoutNameFactory As String, _
                                      ByVal mGridEx As Janus.Windows.GridEX.GridEX, _
                                      ByVal HostFramework As ActFramework, _
                                      ByVal DefaultStyleType As DefaultStyleType)
        ' Uses an empty string for data members, -1 for the database type, no entity manager and
        ' virtual mode off, but keeps the style the caller chose.
        GridExLoadLayouts(LayoutName, LayoutNameFactory, mGridEx, HostFramework, String.Empty, -1, Nothing, False, DefaultStyleType)
    End Sub
    Public Overloads Shared Sub GridExLoadLayouts(ByVal LayoutName As String, _
                                      ByVal LayoutNameFactory As String, _
                                      ByVal mGridEx As Janus.Windows.GridEX.GridEX, _
                                      ByVal HostFramework As ActFramework)
        ' The cast gives Nothing the typed manager's type, so the call binds to the overload
        ' taking CustomSubEntityManager rather than the one taking Object.
        GridExLoadLayouts(LayoutName, LayoutNameFactory, mGridEx, HostFramework, String.Empty, -1, CType(Nothing, CustomSubEntityManager(Of CustomSubEntityGallanex)))
    End Sub
    Public Overloads Shared Sub GridExLoadLayouts(ByVal LayoutFileName As String, _
                                      ByVal LayoutNameFactory As String, _
                                      ByVal mGridEx As Janus.Windows.GridEX.GridEX, _
                                      ByVal HostFramework As ActFramework, _
                                      ByVal sDataMembers As String, _
                                      ByVal ACTDatabasesType As Object, _
                                      ByVal EntityManager As Object)
        ' CType lets Nothing through but throws InvalidCastException when the object is of some
        ' other type, before any layout work starts.
        GridExLoadLayouts(LayoutFileName, LayoutNameFactory, mGridEx, HostFramework, sDataMembers, ACTDatabasesType, CType(EntityManager, CustomSubEntityManager(Of CustomSubEntityGallanex)))
    End Sub
    Public Overloads Shared Sub GridExLoadLayouts(ByVal LayoutFileName As String, _
                                      ByVal LayoutNameFactory As String, _
                                      ByVal mGridEx As Janus.Windows.GridEX.GridEX, _
                                      ByVal HostFramework As ActFramework, _
                                      ByVal sDataMembers As String, _
                                      ByVal ACTDatabasesType As Object, _
                                      ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex))
        ' Virtual mode defaults to False, and the next overload then supplies the style.
        GridExLoadLayouts(LayoutFileName, LayoutNameFactory, mGridEx, HostFramework, sDataMembers, ACTDatabasesType, EntityManager, False)
    End Sub
    Public Overloads Shared Sub GridExLoadLayouts(ByVal LayoutFileName As String, _
                                                  ByVal LayoutNameFactory As String, _
                                                  ByVal mGridEx As Janus.Windows.GridEX.GridEX, _
                                                  ByVal HostFramework As ActFramework, _
                                                  ByVal sDataMembers As String, _
                                                  ByVal ACTDatabasesType As Object, _
                                                  ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                  ByVal VirtualMode As Boolean)
        ' The style defaults to ImpactV5 here, so every overload that takes no style ends up with
        ' ImpactV5. Virtual mode is passed on as given.
        GridExLoadLayouts(LayoutFileName, LayoutNameFactory, mGridEx, HostFramework, sDataMembers, ACTDatabasesType, EntityManager, VirtualMode, DefaultStyleType.ImpactV5)
    End Sub

End Class
