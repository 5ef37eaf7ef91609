' Keeps class-level shared fields for the host framework, application, a binding source, an entity
' manager, a dataset and preference objects, so one copy serves every use within the process.
Imports Act.Framework
Imports Act.Shared
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports Gallanex.Common.Utilities.Classes
Imports Act.Framework.CustomEntities
Imports System.Data.SqlClient
Imports System.Windows.Forms


Public Class GallanexMath

	Private Shared HostFramework As ActFramework
	Private Shared HostApplication As ActApplication
	Private Shared EntityBindingSource As BindingSource
	Private Shared EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

    ''' <summary>
    ''' Created once when the class is first initialised, so every caller shares this same DataSet.
    ''' </summary>
    Private Shared oDSMathFunctions As New DataSet

    ''' <summary>
    ''' These start as Nothing, so they must be assigned before any member is read.
    ''' </summary>
    Private Shared ParentEntityItem As CustomSubEntityGallanex = Nothing
    Private Shared Preferences_Entity As Preferences_View = Nothing
    Private Shared PreferencesNetwork As Preferences_Impact = Nothing

End Class
