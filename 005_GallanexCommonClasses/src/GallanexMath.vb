' Declares a class whose state is only shared fields, so every caller in the application domain
' sees one set of host, compiler, binding, entity-manager and preferences references rather than
' one set per instance.
Imports Act.Framework, Act.Shared, Act.UI, Act.TypeLibrary, DevExpress.XtraSplashScreen
Imports Gallanex.Common.Utilities, Gallanex.UI.Designer.v11, Gallanex.Common.Data
Imports System.Data
Imports System.Windows.Forms
Public Class GallanexMath


#Region "fields"
    Private Shared HostFramework As ActFramework
    Private Shared HostApplication As ActApplication
    ''' <summary>
    ''' Created when the type initializes, so it is not Nothing before first use, while the other
    ''' fields stay Nothing until assigned.
    ''' </summary>
    Private Shared oDSMathFunctions As DataSet = New DataSet
    Private Shared Compiler As CompilerDynamicVB
    Private Shared EntityBindingSource As BindingSource
    Private Shared EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Explicit Nothing matches the default for reference fields, so code reading these three must
    ''' allow for Nothing until they are set.
    ''' </summary>
    Private Shared ParentEntityItem As CustomSubEntityGallanex = Nothing
    Private Shared Preferences_Entity As Preferences_View = Nothing
    Private Shared PreferencesNetwork As Preferences_Impact = Nothing
#End Region

End Class
