Public Class XMLFiles

    Public Shared Function GetEmbeddedXML(ByVal cXMLFileName As String) As Xml.XmlDocument
        Try
            Dim cEmbedName As String = String.Empty
            ' Resource names carry the namespace prefix, so "Events.xml" is looked up as
            ' "Gallanex.Common.Utilities.Events.xml". A missing resource gives no stream and the
            ' reader constructor throws.
            cEmbedName = "Gallanex.Common.Utilities." & cXMLFileName.ToString
            Dim mBaseEventReader As IO.Stream = Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(cEmbedName)
            Dim mEventsDoc As New Xml.XmlDocument
            Dim mStreamReader As New IO.StreamReader(mBaseEventReader)
            mEventsDoc.LoadXml(mStreamReader.ReadToEnd())
            mStreamReader.Close()
            Return mEventsDoc
        Catch ex As Exception
            Throw ex
        End Try
    End Function


End Class
