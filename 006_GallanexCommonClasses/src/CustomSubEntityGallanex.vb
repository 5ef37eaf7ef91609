' Adds typed field access and XML output to an Act custom sub-entity. SetValue looks up this
' entity's descriptor and sub-entity manager from the host framework and finds the field by name.
' It then converts the incoming value according to the field's data type, stores it and saves the
' record with Update. The base Updated event is forwarded through one shared event, so one
' subscription hears updates from every instance. WriteXml emits one element per field, named from
' the field's table and field names.
Imports Act.Framework
Imports System.Xml.Serialization
Imports System.Xml
Imports System.Xml.Schema
Imports System.Runtime.Serialization
Imports Act.Framework.CustomEntities.CustomSubEntity
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports System.ComponentModel
Imports Act.Framework.MutableEntities

<Serializable()> _
Public Class CustomSubEntityGallanex
    Inherits Act.Framework.CustomEntities.CustomSubEntity
    Implements ISerializable
    Implements IXmlSerializable

    ''' <summary>
    ''' This constructor leaves mEntityManager as Nothing, so GetValue has to obtain a manager on
    ''' its first call.
    ''' </summary>
    Public Sub New(ByVal state As CustomSubEntityInitializationState)
        MyBase.New(state)
    End Sub

    ''' <summary>
    ''' Needs a non-null HostFramework, and the field name must resolve against the manager for this
    ''' entity's EntityName. Callers get True after the value is stored and Update has run; every
    ''' failure surfaces as an exception.
    ''' </summary>
    Public Function SetValue(ByVal HostFramework As Act.Framework.ActFramework, fieldname As String, value As Object) As Boolean
        Try

            If HostFramework Is Nothing Then Throw New Exception("DataBase can not be empty: " + fieldname)
            Dim EntityDescriptor As Object = GetCustomEntityDescriptor(HostFramework, EntityName)

            If EntityDescriptor Is Nothing Then Throw New Exception("View/Table name was not found: " + EntityName)
            Dim vManager As Object = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)
            If EntityDescriptor Is Nothing Then Throw New Exception("View/Table Manager was not found: " + fieldname)
            Dim field As CustomEntityFieldDescriptor

            field = GetFieldDescriptorByANYString(fieldname, vManager)
            If field IsNot Nothing Then
                ' Date and time types must pass IsDate and are converted with Convert.ToDateTime.
                ' Currency and Decimal must pass IsNumeric and are converted with
                ' Convert.ToDecimal, so "12.50" becomes 12.5 under a culture whose decimal
                ' separator is '.'. Text-like types receive value.ToString, which throws on a
                ' Nothing value. IBusObject values pass through unchanged, and Photo always
                ' throws.
                Select Case field.ACTFieldType
                    Case FieldDataType.AnnualEvent
                        If Not IsDate(value) Then Throw New Exception(field.DisplayName & " field was expecting a date value. '" & value.ToString & "' is not a date.")
                        field.SetValue(Me, Convert.ToDateTime(value))
                    ' AutoNumber matches here but stores nothing, and Update below still runs.
                    Case FieldDataType.AutoNumber
                    Case FieldDataType.Boolean
                        field.SetValue(Me, value.ToString)
                    Case FieldDataType.Currency
                        If Not IsNumeric(value) Then Throw New Exception(field.DisplayName & " field was expecting a number value. '" & value.ToString & "' is not a date.")
                        field.SetValue(Me, Convert.ToDecimal(value))
                    Case FieldDataType.Date
                        If Not IsDate(value) Then Throw New Exception(field.DisplayName & " field was expecting a date value. '" & value.ToString & "' is not a date.")
                        field.SetValue(Me, Convert.ToDateTime(value))
                    Case FieldDataType.DateTime
                        If Not IsDate(value) Then Throw New Exception(field.DisplayName & " was expecting a date value. " & value.ToString & " is not a number.")
                        field.SetValue(Me, Convert.ToDateTime(value))
                    Case FieldDataType.Decimal
                        If Not IsNumeric(value) Then Throw New Exception(field.DisplayName & " field was expecting a decimal value. '" & value.ToString & "' is not a date.")
                        field.SetValue(Me, Convert.ToDecimal(value))
                    Case FieldDataType.EncryptedVarChar
                        field.SetValue(Me, value.ToString)
                    Case FieldDataType.Integer
                        field.SetValue(Me, value.ToString)
                    Case FieldDataType.LongVarChar
                        field.SetValue(Me, value.ToString)
                    Case FieldDataType.Money
                        field.SetValue(Me, value.ToString)
                    Case FieldDataType.Number
                        ' Number has no IsNumeric check, so Convert itself throws on text such as
                        ' "abc". Fractions round to the nearest even integer: 2.5 becomes 2 and
                        ' 3.5 becomes 4.
                        field.SetValue(Me, Convert.ToInt32(value))
                    Case FieldDataType.PartialDate
                        field.SetValue(Me, value.ToString)
                    Case FieldDataType.Photo
                        Throw New Exception(field.DisplayName & " is not supported. " & value.ToString & " is not a photo.")
                    Case FieldDataType.Time
                        If Not IsDate(value) Then Throw New Exception(field.DisplayName & " was expecting a date/Time value. " & value.ToString & " is not a date.")
                        field.SetValue(Me, Convert.ToDateTime(value))
                    Case FieldDataType.IBusObject
                        field.SetValue(Me, value)
                    Case FieldDataType.SingleLookup
                        field.SetValue(Me, value.ToString)
                    Case FieldDataType.Label
                        field.SetValue(Me, value.ToString)
                    Case FieldDataType.YesNo
                        ' The match ignores case and accepts only "TRUE", "YES" or "1". Any other
                        ' text, such as "Y", "0" or "no", stores False.
                        If value.ToString.ToUpper = "TRUE" Or value.ToString.ToUpper = "YES" Or value.ToString.ToUpper = "1" Then
                            field.SetValue(Me, True)
                        Else
                            field.SetValue(Me, False)
                        End If
                End Select
                ' Saves the record once the assignment succeeds. Field types with no Case branch
                ' reach this line without storing anything.
                Me.Update()
                Return True
            Else
                Throw New Exception("Field not found: " + fieldname)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function SetValue(field As String, val As Object) As Boolean
        Dim fn As String = ""
        Try
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function

    Public Function GetValue(fieldName As String) As Object
        Dim fn As String = ""
        Try
            ' On the first call the manager is fetched and cached, and later calls reuse it. It
            ' stays Nothing if the lookup also returns Nothing.
            If mEntityManager Is Nothing Then mEntityManager = GetEntityManager(Nothing, "")

            If mEntityManager Is Nothing Then Return Nothing
            For Each cfd As Object In mEntityManager.GetFieldDescriptors
            Next
            Me.Update()
            Return True
        Catch ex As Exception
            Throw
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Holds the manager passed to the two-argument constructor, or the one cached lazily by
    ''' GetValue.
    ''' </summary>
    Private mEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)

    Public Sub New(ByVal state As CustomSubEntityInitializationState, ByVal entityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
        MyBase.New(state)
        mEntityManager = entityManager
    End Sub


    ''' <summary>
    ''' Because the event is Shared, all instances share a single handler list. Handlers therefore
    ''' tell instances apart by the sender argument, and they stay referenced until they are
    ''' removed.
    ''' </summary>
    Public Shared Event EventUpdated As EventHandlerEntityUpdate
    ''' <summary>
    ''' Rebroadcasts the base entity's Updated notification as EventUpdated, passing this instance
    ''' as the sender.
    ''' </summary>
    Public Sub me_Updated() Handles MyBase.Updated
        RaiseEvent EventUpdated(Me)
    End Sub
    Public Sub GetObjectData(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData

    End Sub

    Public Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
        Return Nothing
    End Function

    Public Sub ReadXml(reader As XmlReader) Implements IXmlSerializable.ReadXml
    End Sub

    Public Sub WriteXml(writer As XmlWriter) Implements IXmlSerializable.WriteXml
        ' The element name is TableName followed directly by Name with no separator. For example,
        ' table ORDERS and field TOTAL produce an ORDERSTOTAL element that holds the field's
        ' current value.
        For Each fld As CustomEntityFieldDescriptor In Fields
            Dim sFieldName As String
            sFieldName = fld.TableName + fld.Name
            writer.WriteElementString(sFieldName, fld.GetValue(Me))
        Next
    End Sub

    ''' <summary>
    ''' Receives the sub-entity whose base Updated event fired.
    ''' </summary>
    Public Delegate Sub EventHandlerEntityUpdate(ByVal sender As Object)
End Class
