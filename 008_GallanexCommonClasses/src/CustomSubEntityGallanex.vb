' Wraps a framework custom sub-entity so that its updates are broadcast and its field values can
' be written as XML. The base Updated event is forwarded through a shared event, so one handler
' hears every instance. The second constructor keeps an optional manager for each instance.
Imports System.Data.SqlClient
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports System.Web
Imports System.Web.UI
<Serializable()> _
Public Class CustomSubEntityGallanex
  Inherits Act.Framework.CustomEntities.CustomSubEntity
  Implements System.Runtime.Serialization.ISerializable
  Implements System.Xml.Serialization.IXmlSerializable
  Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

  Public Shared Event EventUpdated As EventHandlerEntityUpdate
  Public Delegate Sub EventHandlerEntityUpdate(ByVal sender As Object)

  Public Sub New(ByVal state As Act.Framework.CustomEntities.CustomSubEntity.CustomSubEntityInitializationState)
    MyBase.New(state)
  End Sub
  Public Sub New(ByVal state As Act.Framework.CustomEntities.CustomSubEntity.CustomSubEntityInitializationState, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex))
    MyBase.New(state)
    _EntityManager = EntityManager
  End Sub
  ''' <summary>
  ''' The updated item itself is passed as the sender, which lets shared listeners tell the
  ''' instances apart.
  ''' </summary>
  Public Sub me_Updated() Handles MyBase.Updated
    RaiseEvent EventUpdated(Me)
  End Sub

  Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData

  End Sub
  Public Function GetSchema() As System.Xml.Schema.XmlSchema Implements System.Xml.Serialization.IXmlSerializable.GetSchema
    Return Nothing
  End Function
  Public Sub ReadXml(ByVal reader As System.Xml.XmlReader) Implements System.Xml.Serialization.IXmlSerializable.ReadXml
  End Sub
  ''' <summary>
  ''' Writes one element for each field, named by the table name joined directly to the field name.
  ''' For example, table Orders and field Total give OrdersTotal. The element's text is the field
  ''' value converted with CStr.
  ''' </summary>
  Public Sub WriteXml(ByVal writer As System.Xml.XmlWriter) Implements System.Xml.Serialization.IXmlSerializable.WriteXml
    Dim h As CustomEntityFieldDescriptor
    Dim k As String
    For Each h In Fields
      k = h.TableName & h.Name
      writer.WriteElementString(k, CStr(h.GetValue(Me)))
    Next
  End Sub

End Class
