Imports System.IO
Imports System.Reflection
Imports System.Xml


Public Class XMLFiles

  ''' <summary>
  ''' The name is prefixed with "Gallanex.Common.Utilities.", so pass only the embedded file name. If
  ''' the resource is missing, oStream is Nothing and the StreamReader constructor throws
  ''' ArgumentNullException.
  ''' </summary>
  Public Shared Function GetEmbeddedXML(ByVal cXMLFileName As String) As XmlDocument
    'Retrieve embedded XML file from DLL
    Dim oStream As Stream
    Dim oXMLDoc As XmlDocument
    Dim oXMLReader As StreamReader
    Dim cFileName As String

    Try
      'Read embedded XMl file stream
      cFileName = String.Empty
      cFileName = "Gallanex.Common.Utilities." & cXMLFileName.ToString
      oStream = Assembly.GetExecutingAssembly.GetManifestResourceStream(cFileName)
      oXMLDoc = New XmlDocument
      oXMLReader = New StreamReader(oStream)
      oXMLDoc.LoadXml(oXMLReader.ReadToEnd)
      oXMLReader.Close()
      Return oXMLDoc
    Catch oEx As Exception
      Throw oEx
    End Try

  End Function

End Class
