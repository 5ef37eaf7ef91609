' Persists one ConstantContactSettings per Windows user as an XML file under the roaming
' application-data folder. The constructor fixes and creates the folder, so Load and Save need no
' path checks; Load never throws and Save rewrites the whole file.
Imports System.IO

Public NotInheritable Class ConstantContactSettingsStore

    Private ReadOnly _path As String

    Public Sub New()

        Dim folder As String =
            Path.Combine(
                Environment.GetFolderPath(
                    Environment.SpecialFolder.ApplicationData),
                "GallanexAddons",
                "ActConstantContact")

        ' CreateDirectory does nothing when the folder already exists, so creating the store
        ' repeatedly is harmless.
        Directory.CreateDirectory(folder)

        _path =
            Path.Combine(
                folder,
                "ConstantContactSettings.xml")

    End Sub

    Public Function Load() As ConstantContactSettings

        Try

            If Not File.Exists(_path) Then
                Return New ConstantContactSettings()
            End If

            Dim xs As New Xml.Serialization.XmlSerializer(
                GetType(ConstantContactSettings))

            Using stream As FileStream = File.OpenRead(_path)
                Return DirectCast(
                    xs.Deserialize(stream),
                    ConstantContactSettings)
            End Using

        Catch
            ' Any failure, such as a corrupt file, yields fresh defaults that callers cannot tell
            ' apart from a missing file; the next Save then replaces the bad file.
            Return New ConstantContactSettings()
        End Try

    End Function

    Public Sub Save(settings As ConstantContactSettings)

        If settings Is Nothing Then
            Throw New ArgumentNullException(NameOf(settings))
        End If

        Dim xs As New Xml.Serialization.XmlSerializer(
            GetType(ConstantContactSettings))

        ' File.Create truncates an existing file, so the previous settings are fully replaced.
        Using stream As FileStream = File.Create(_path)
            xs.Serialize(stream, settings)
        End Using

    End Sub

End Class
