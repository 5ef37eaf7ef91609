Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.UI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmDesignerMobile
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region " Declarations "

    ''' <summary>
    ''' The generic argument fixes the element type to CustomSubEntityGallanex, so other entity types
    ''' cannot be handed to this manager without a conversion.
    ''' </summary>
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

    Private _VirtualMode As Boolean
    Private _EntityDataTable As System.Data.DataTable
    Private _ApplicationMode As GallanexEnumorators.ApplicationMode

    ''' <summary>
    ''' In a class, Dim at class level declares a Private field. This one starts as Nothing.
    ''' </summary>
    Dim dsColorsRules As Rules

    ''' <summary>
    ''' Private by the same Dim rule and Nothing until assigned. Being an ArrayList, its elements
    ''' are Object and need a cast on read.
    ''' </summary>
    Dim aryColorRules As ArrayList

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As ActFramework
    Private HostTableName As ACTTableName

    ''' <summary>
    ''' Starts False in every new instance.
    ''' </summary>
    Private twoValues As Boolean

    ''' <summary>
    ''' Starts as Nothing until a rule is assigned.
    ''' </summary>
    Private _CurrentColorRule As GridExFunctions.myGridEXFormatCondition

#End Region

End Class
