' Loads a set of view-option rules from an XML file, seeding five default options when the file is
' missing, and always saves the result back before returning it. It also defines a filter that
' turns a custom field and a typed prefix into a SQL LIKE clause. A custom sub-entity subclass
' relays each instance's Updated event through one shared event and writes its field values as XML
' elements named from table plus field name.
#Region " Imports "
Imports System
Imports System.Data
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel.Design
Imports System.IO
Imports System.Runtime.Serialization

Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Data
Imports Act.Framework
Imports Act.Framework.Data
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Framework.ComponentModel
Imports Act.UI
Imports Act.UI.Core
Imports Gallanex.Common.Utilities
Imports System.Xml
Imports System.Xml.Serialization
Imports Gallanex.Common.Utilities.TypeDescriptor

#End Region

Partial Public Class CustomSubEntity

    ''' <summary>
    ''' Any exception is logged and answered with a new, empty Rules, so callers never see the
    ''' exception but must cope with a set that has no rows.
    ''' </summary>
    Public Shared Function LoadCustomViewOptionsFromXML(ByVal HostFramework As ActFramework, ByVal FileName As String) As Rules

        Dim ds As Rules = New Rules

        Try
            If File.Exists(FileName) Then
                ds.ReadXml(FileName)
            Else
                ' no file, make new default set
                Dim r As DataRow
                r = ds.Tables("Rules").NewRow
                r("Column2") = "Show Chart"
                r("isEnabled") = False
                r("Key") = "Show Chart"
                r("SortID") = 1
                ds.Tables("Rules").Rows.Add(r)
                r = ds.Tables("Rules").NewRow
                r("Column2") = "Show Query"
                r("isEnabled") = False
                r("Key") = "Show Query"
                r("SortID") = 2
                ds.Tables("Rules").Rows.Add(r)
                r = ds.Tables("Rules").NewRow
                r("Column2") = "Show Total Row"
                r("isEnabled") = False
                r("Key") = "Show Total Row"
                r("SortID") = 3
                ds.Tables("Rules").Rows.Add(r)
                r = ds.Tables("Rules").NewRow
                r("Column2") = "Show Grouping"
                r("isEnabled") = False
                r("Key") = "Show Grouping"
                r("SortID") = 4
                ds.Tables("Rules").Rows.Add(r)
                r = ds.Tables("Rules").NewRow
                r("Column2") = "Buffer Large Lists"
                r("isEnabled") = False
                r("Key") = "VirtualMode"
                r("SortID") = 5
                ds.Tables("Rules").Rows.Add(r)
            End If

            ' Runs whether or not the file existed, so a missing file is created with the defaults
            ' and an existing one is rewritten, with the schema embedded for the next read.
            ds.WriteXml(FileName, XmlWriteMode.WriteSchema)

            ' Clearing before rereading keeps the just-saved rows from appearing twice, so the
            ' returned rows are exactly what the file now holds.
            ds.Tables("Rules").Rows.Clear()
            ds.ReadXml(FileName)


            Return ds

        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarOptionsFromXML : " & FileName)
        End Try

        Return New Rules

    End Function


#Region " Custom SubEntities  Changes "

    Public Delegate Sub EventHandlerEntity(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)

#Region " Private filter class "

    ''' <summary>
    ''' Builds a prefix-match clause once at construction; GetClause just hands back that text.
    ''' </summary>
    Public Class CustomSubEntitytFilter
        Implements IFilterCriteria

        Private SQLClause As String


        Friend Sub New(ByVal cf As CustomEntityFieldDescriptor, ByVal Argument As String)
            ' Single quotes in the argument are doubled and a trailing % is added, e.g. column
            ' Name with argument O'Br gives [Name] LIKE 'O''Br%'.
            SQLClause = "[" & cf.ColumnName & "] LIKE '" & Replace(Argument, "'", "''") & "%'"
        End Sub

        Public Function GetClause() As String Implements IFilterCriteria.GetClause
            Return SQLClause
        End Function
    End Class

#End Region

#End Region

End Class


<Serializable()> _
Public Class CustomSubEntityGallanex
    Inherits Act.Framework.CustomEntities.CustomSubEntity
    Implements ISerializable, IXmlSerializable

    ''' <summary>
    ''' Set only by the two-argument constructor and stays Nothing when the one-argument constructor
    ''' is used.
    ''' </summary>
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

    Public Delegate Sub EventHandlerEntityUpdate(ByVal sender As Object)

    ''' <summary>
    ''' Being Shared, one handler receives updates from every instance; the sender argument tells
    ''' which entity changed.
    ''' </summary>
    Public Shared Event EventUpdated As EventHandlerEntityUpdate

    Public Sub New(ByVal state As Act.Framework.CustomEntities.CustomSubEntity.CustomSubEntityInitializationState)
        MyBase.New(state)
    End Sub

    Public Sub New(ByVal state As Act.Framework.CustomEntities.CustomSubEntity.CustomSubEntityInitializationState, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex))
        MyBase.New(state)
        _EntityManager = EntityManager
    End Sub

    Public Sub me_Updated() Handles MyBase.Updated
        RaiseEvent EventUpdated(Me)
    End Sub

    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
    End Sub

    Public Function GetSchema() As System.Xml.Schema.XmlSchema Implements System.Xml.Serialization.IXmlSerializable.GetSchema
        Return Nothing
    End Function

    Public Sub ReadXml(ByVal reader As System.Xml.XmlReader) Implements System.Xml.Serialization.IXmlSerializable.ReadXml
        Throw New System.NotImplementedException()
    End Sub

    Public Sub WriteXml(ByVal writer As System.Xml.XmlWriter) Implements System.Xml.Serialization.IXmlSerializable.WriteXml

        ' Each field becomes one element named by joining its table name and field name, e.g.
        ' table Orders and field Total give OrdersTotal, holding the value converted with CStr.
        For Each cf As CustomEntityFieldDescriptor In Fields
            Dim XMLAppend As String = cf.TableName & cf.Name
            writer.WriteElementString(XMLAppend, CStr(cf.GetValue(Me)))
        Next

    End Sub

End Class
