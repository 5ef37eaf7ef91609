' Reads an XML file embedded in the executing assembly and returns it parsed as an XmlDocument.
Imports System.Reflection
Imports System.Xml
Imports System.IO

Public Class XMLFiles
    Public Shared Function GetEmbeddedXML(ByVal cXMLFileName As String) As XmlDocument
        Try
            Dim cManifestResource As String = String.Empty
            Dim aStream As Stream
            ' Resource names take the fixed prefix, so "Cards.xml" becomes
            ' "Gallanex.Common.Utilities.Cards.xml".
            cManifestResource = "Gallanex.Common.Utilities." & cXMLFileName.ToString
            ' An unmatched name yields Nothing, which makes the StreamReader constructor throw.
            aStream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(cManifestResource)
            Dim aXMLDoc As New XmlDocument
            Dim aStreamReader As New StreamReader(aStream)
            aXMLDoc.LoadXml(aStreamReader.ReadToEnd())
            aStreamReader.Close()
            Return aXMLDoc
        Catch oEx As Exception
            Throw oEx
        End Try
    End Function
End Class
