' Extracts a password-protected settings zip into a fresh temporary folder and reports what it
' holds. One routine returns the base names of the .dtb table files, skipping the relation
' entity's table. The other returns the full paths of files with a chosen extension. The temporary
' folder is deleted afterwards, or on failure before the error is rethrown, unless the caller asks
' to keep the extracted files. A nested filter class turns a custom field and a typed prefix into
' a SQL LIKE clause.
#Region " Imports "

Imports System.Data.SqlClient

Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities

Imports Act.Shared.Collections

Imports Gallanex.Common.Utilities


#End Region

Partial Public Class CustomSubEntity

#Region " Delegates "

    Public Delegate Sub EventHandlerEntity(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)

#End Region

#Region " Methods "

#Region " Custom Table Names "

    ''' <summary>
    ''' Returns an ArrayList of strings, one table name per .dtb file found at the top level of the
    ''' extracted folder.
    ''' </summary>
    Public Shared Function GetCustomTableNamesFromSettingsZip(ByVal HostFramework As ACTFramework, ByVal PreferenceFolderShared As String, ByVal ZipFilePathAndName As String, ByVal Password As String) As ArrayList

        ' The random file name minus its extension gives a unique folder under the temp path; the
        ' trailing backslash marks it as a folder for the unzip call.
        Dim TempFolder As String = System.IO.Path.GetTempPath() & Computer.JustFileNameNoExt(System.IO.Path.GetRandomFileName) & "\"
        Try
            Call System.IO.Directory.CreateDirectory(TempFolder)
            Dim di As New System.IO.DirectoryInfo(TempFolder)
            Dim SessionArray As New System.Collections.ArrayList

            'Unzip the zip file.
            Call Zip.ZipUtil.UnZipFiles(ZipFilePathAndName, TempFolder, Password, False)

            'Find the table names
            For Each finfo As System.IO.FileInfo In di.GetFiles("*.dtb")
                Dim DoNotInclude As Boolean = False
                ' The whole path is uppercased before the search, so the constant only matches if
                ' it is uppercase itself.
                If finfo.FullName.ToUpper.Contains(ACTData.GALLANEX_RELATION_ENTITY_NAME) Then DoNotInclude = True
                ' Only the bare name is kept, for example "C:\Temp\abc\Contacts2.dtb" becomes
                ' "Contacts2".
                If Not DoNotInclude Then SessionArray.Add(Computer.JustFileNameNoExt(finfo.FullName))
            Next

            'Clean up
            Try
                ' A failed cleanup is ignored so that the list already built is still returned.
                System.IO.Directory.Delete(TempFolder, True)
            Catch ex As Exception
            End Try

            Return SessionArray

        Catch ex As Exception
            Try
                System.IO.Directory.Delete(TempFolder, True)
            Catch
            End Try
            Throw ex
        End Try

    End Function

#End Region

#Region " Files from Settings Zip "


    Public Shared Function GetFilesFromSettingsZip(ByVal HostFramework As ACTFramework, ByVal PreferenceFolderShared As String, ByVal ZipFilePathAndName As String, ByVal Password As String, ByVal Extension As String, ByVal LeaveOnDrive As Boolean) As ArrayList

        Dim TempFolder As String = System.IO.Path.GetTempPath() & Computer.JustFileNameNoExt(System.IO.Path.GetRandomFileName) & "\"
        Try
            Call System.IO.Directory.CreateDirectory(TempFolder)
            Dim di As New System.IO.DirectoryInfo(TempFolder)
            ' Extension is given without the dot, for example "xml" searches "*.xml".
            Dim FilesFoundArray As New ArrayList

            'Unzip the zip file.
            Call Zip.ZipUtil.UnZipFiles(ZipFilePathAndName, TempFolder, Password, False)

            'Find the files with the extension.
            For Each finfo As System.IO.FileInfo In di.GetFiles("*." & Extension)
                FilesFoundArray.Add(finfo.FullName)
            Next

            'Clean up
            Try
                ' When LeaveOnDrive is True the returned paths still exist and the caller must
                ' delete the folder; otherwise they point at removed files.
                If Not LeaveOnDrive Then System.IO.Directory.Delete(TempFolder, True)
            Catch ex As Exception
            End Try

            Return FilesFoundArray

        Catch ex As Exception
            Try
                ' On error the folder is removed even if LeaveOnDrive is set, because no paths are
                ' handed back.
                System.IO.Directory.Delete(TempFolder, True)
            Catch
            End Try
            Throw ex
        End Try

    End Function


#End Region


#Region " Filters "

    Public Class CustomSubEntitytFilter
        Implements IFilterCriteria


        Private SQLClause As String

        Friend Sub New(ByVal cf As CustomEntityFieldDescriptor, ByVal Argument As String)
            ' Single quotes are doubled and a trailing % makes it a prefix match, so "O'Neil"
            ' becomes "[Col] LIKE 'O''Neil%'"; cf must be a MutableEntityFieldDescriptor or the
            ' cast fails.
            Me.SQLClause = "[" & CType(cf, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ColumnName & "] LIKE '" & Replace(Argument, "'", "''") & "%'"
        End Sub

        Public Function GetClause() As String Implements IFilterCriteria.GetClause
            Return Me.SQLClause
        End Function
    End Class

#End Region

#End Region

End Class
