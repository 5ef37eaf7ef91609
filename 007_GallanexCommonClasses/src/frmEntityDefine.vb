' Declares the class-level state of this part of the frmEntityDefine form: a shared event, an
' entity descriptor, a row index, two datasets, template names and host application references.
Imports Janus.Data
Imports Janus.Windows.GridEX
Imports Act.Framework.CustomEntities
Imports Act.Shared.Aggregates

Imports Microsoft.VisualBasic
Imports System.Data.SqlClient

Partial Public Class frmEntityDefine

#Region "Class Level Variables and Enums"

    ''' <summary>
    ''' Being Shared, handlers attach to the class rather than to one form, so every open instance
    ''' raises this to the same subscribers.
    ''' </summary>
    Public Shared Event EntityDefineSaved As CustomEventArgs

    Private _EntityDescriptor As CustomEntityDescriptor
    Private _iCurrentRow As Integer
    Private _dsEntities As DataSet
    Private _dsStructure As DataSet

    Private TemplateName As String
    Private TemplateNameandPath As String

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Preferences_Impact

#End Region

End Class
