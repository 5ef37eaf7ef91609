' Holds process-wide shared state: references to the Act framework and application, a dynamic
' compiler, a dataset, a binding source, a sub-entity manager and preference objects.
Imports Act.Framework
Imports Act.Framework.ActFramework
Imports Act.Common
Imports Act.Common.DictionaryList
Imports Act.Shared
Imports Act.Shared.Enumerations
Imports Act.Shared.Constants
Imports Act.Framework.CustomEntities

Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports System.Windows.Forms
Imports Janus
Imports Janus.Windows.GridEX

Imports DevExpress
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities

Public Class GallanexMath

    Private Shared HostFramework As Act.Framework.ActFramework
    Private Shared HostApplication As Act.UI.ActApplication
    Private Shared Compiler As CompilerDynamicVB

    ''' <summary>
    ''' Declared without an access keyword, these Shared fields are Private like those above; each
    ''' is a single copy for every caller, and only this DataSet is created up front, the rest start
    ''' as Nothing.
    ''' </summary>
    Shared oDSMathFunctions As New DataSet
    Shared EntityBindingSource As BindingSource
    Shared EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)

    Shared ParentEntityItem As CustomSubEntityGallanex = Nothing
    Shared Preferences_Entity As Preferences_View = Nothing
    Shared PreferencesNetwork As Preferences_Impact = Nothing

End Class
