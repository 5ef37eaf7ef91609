' Imports table settings from a password-protected settings zip into the shared preferences
' folder, and lists the table names or files that such a zip holds. Each public function extracts
' the zip into its own randomly named folder under the system temp path and deletes that folder
' afterwards, unless GetFilesFromSettingsZip is called with LeaveOnDrive set.
' ImportCustomTableSettings reads the schema from the matching .dtb, creates or updates the custom
' table from it, and then copies the selected companion files. Those files come either from a
' subfolder named after the .dtb or from root files that share its base name. The nested filter
' builds a LIKE prefix clause, and the comparer orders descriptors by display name.
Imports System.Data.SqlClient
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports System.Web
Imports System.Web.UI
Imports System.Collections.Generic
Imports Gallanex.Common.Utilities

Partial Public Class CustomSubEntity
  ''' <summary>
  ''' Returns True on success. On any failure it removes the temp folder and rethrows. The zip's
  ''' .dtb whose name matches ImportTableName supplies the schema. The file-type flags pick which
  ''' companion files are copied, and a .JPG always qualifies. Overwrite decides whether destination
  ''' files that already exist are replaced.
  ''' </summary>
  Public Shared Function ImportCustomTableSettings(ByVal HostFramework As ActFramework, ByVal ImportTableName As String, ByVal NewTableName As String _
  , ByVal NewTableDisplayName As String, ByVal NewTableDescription As String, ByVal parentEntities As ParentEntity _
  , ByVal IsNewTable As Boolean, ByVal PreferenceFolderShared As String, ByVal ZipFilePathAndName As String, ByVal Password As String _
  , ByVal fileTypeDTB As Boolean, ByVal fileTypeDLY As Boolean, ByVal fileTypeLAY As Boolean, ByVal fileTypeRULE As Boolean _
  , ByVal fileTypeMATH As Boolean, ByVal fileTypeDOC As Boolean, ByVal fileTypeRTF As Boolean, ByVal fileTypeTPL As Boolean _
  , ByVal fileTypeTOOL As Boolean, ByVal fileTypePICKLISTS As Boolean, ByVal Overwrite As Boolean) As Boolean
    Dim tempFolderRoot As String = System.IO.Path.GetTempPath() & Computer.JustFileNameNoExt(System.IO.Path.GetRandomFileName) & "\"
    Try
      System.IO.Directory.CreateDirectory(tempFolderRoot)
      Dim TempFolder As New System.IO.DirectoryInfo(tempFolderRoot)
      Dim tempFolderName As String = String.Empty
      Zip.ZipUtil.UnZipFiles(ZipFilePathAndName, tempFolderRoot, Password, False)
      Dim ToReadPath As String = String.Empty
      ' Only top-level .dtb files are searched, and the first match wins.
      For Each fi1 As System.IO.FileInfo In TempFolder.GetFiles("*.dtb")
        ' Both the import name and the file name are upper-cased before they are compared.
        If ImportTableName.ToUpper = Computer.JustFileNameNoExt(fi1.FullName).ToUpper Then
          ToReadPath = fi1.FullName
          Exit For
        End If
      Next
      If ToReadPath = String.Empty Then
        Throw New Exception(ImportTableName & " was not found in the zip file.")
      End If
      tempFolderName = Computer.JustFileNameNoExt(ToReadPath)
      ' The "Schema" table of this DataSet is what creates or updates the custom table's fields.
      Dim ds As DataSet = DataSchema.PopulateDataSetfromTemplate(HostFramework, "Projects", ToReadPath)
      Dim NewTable As Act.Framework.CustomEntities.CustomEntityDescriptor
      ' A new table is built with the given description. An existing table only has its schema
      ' updated when fileTypeDTB is set.
      If IsNewTable Then
        NewTable = NewSubEntity(HostFramework, NewTableName, NewTableDisplayName, parentEntities _
                       , True, NewTableDescription, ds.Tables("Schema"))
      Else
        If fileTypeDTB Then
          NewTable = UpdatedSubEntity(HostFramework, NewTableName, NewTableDisplayName, parentEntities _
  , True, String.Empty, ds.Tables("Schema"))
        End If
        ' Whatever UpdatedSubEntity returned, the descriptor is looked up again by NewTableName,
        ' so every later path uses the stored entity's Name.
        NewTable = HostFramework.CustomEntities.GetCustomEntityDescriptor(NewTableName)
      End If

      ' An existing file of that name is replaced only when Overwrite is set.
      Dim JpgPath As String = tempFolderRoot & Computer.JustFileNameNoExt(ToReadPath) & ".JPG"
      If System.IO.File.Exists(JpgPath) AndAlso (Overwrite OrElse Not System.IO.File.Exists(PreferenceFolderShared & NewTable.Name & ".JPG")) Then
        System.IO.File.Copy(JpgPath, PreferenceFolderShared & NewTable.Name & ".JPG", True)
      End If
      ' Two zip layouts are handled. One is a subfolder named after the .dtb that holds the
      ' table's files. The other is a set of root files sharing the .dtb's base name.
      If System.IO.Directory.Exists(tempFolderRoot & tempFolderName & "\") Then
        TempFolder = New System.IO.DirectoryInfo(tempFolderRoot & tempFolderName & "\")
        For Each fi1 As System.IO.FileInfo In TempFolder.GetFiles
          Dim originalDTBFilePath As String = fi1.FullName
          Dim DestinationFilePath As String = String.Empty
          ' A name with more than one dot drops everything up to its first dot, so
          ' Orders.Main.layout becomes Main.layout. A name with one dot, such as Main.layout, is
          ' kept whole.
          If Len(fi1.Name) - Len(fi1.Name.Replace(".", "")) > 1 Then
            DestinationFilePath = PreferenceFolderShared & NewTable.Name & "\" & fi1.Name.Substring(fi1.Name.IndexOf(".") + 1)
          Else
            DestinationFilePath = PreferenceFolderShared & NewTable.Name & "\" & fi1.Name
          End If
          Dim blnSpecialFileToCopy As Boolean = False
          If Not System.IO.Directory.Exists(PreferenceFolderShared & NewTable.Name & "\") Then
            System.IO.Directory.CreateDirectory(PreferenceFolderShared & NewTable.Name.ToUpper & "\")
          End If
          If fi1.Extension.ToUpper = ".JPG" Then blnSpecialFileToCopy = True
          ' VB's And binds tighter than Or, so both .DLY and .ATTACHEDLIST files depend on
          ' fileTypeDLY.
          If fileTypeDLY And fi1.Extension.ToUpper = ".DLY" Or fileTypeDLY And fi1.Extension.ToUpper = ".ATTACHEDLIST" Then blnSpecialFileToCopy = True
          If fileTypeLAY And fi1.Extension.ToUpper = ".LAYOUT" Then blnSpecialFileToCopy = True
          ' In this layout the rule and math names match anywhere in the file name. The root
          ' layout requires a leading dot.
          If fileTypeRULE And fi1.Name.ToUpper.Contains("ColorRules.XML".ToUpper) Then blnSpecialFileToCopy = True
          If fileTypeMATH And fi1.Name.ToUpper.Contains("MathFunctions.XML".ToUpper) Then blnSpecialFileToCopy = True
          If fileTypeDOC And fi1.Extension.ToUpper = ".DOC" Then blnSpecialFileToCopy = True
          If fileTypeRTF And fi1.Extension.ToUpper = ".RTF" Then blnSpecialFileToCopy = True
          If fileTypeTPL And fi1.Extension.ToUpper = ".TPL" Then blnSpecialFileToCopy = True
          If fileTypeTOOL And fi1.Name.ToUpper.Contains("Toolbar".ToUpper) Then blnSpecialFileToCopy = True
          If blnSpecialFileToCopy Then
            ' A file whose destination ends in the new table's name plus .JPG goes to the
            ' preferences root, replacing any existing picture, rather than into the table's
            ' subfolder.
            If DestinationFilePath.ToUpper.EndsWith(NewTable.Name.ToUpper & ".JPG") Then
              System.IO.File.Copy(originalDTBFilePath, PreferenceFolderShared & NewTable.Name & ".JPG", True)
            ElseIf System.IO.File.Exists(DestinationFilePath) Then
              If Overwrite Then
                System.IO.File.Copy(originalDTBFilePath, DestinationFilePath, True)
              End If
            Else
              System.IO.File.Copy(originalDTBFilePath, DestinationFilePath)
            End If
          End If
        Next
        ' Pick lists are read only from a picklists folder at the zip root, and only in the
        ' subfolder layout. Errors here are logged and not rethrown, so the import can still
        ' return True.
        If fileTypePICKLISTS Then
          Try
            TempFolder = New System.IO.DirectoryInfo(tempFolderRoot & "picklists\")
            If System.IO.Directory.Exists(TempFolder.FullName) Then
              For Each fi1 As System.IO.FileInfo In TempFolder.GetFiles("*.xml")
                ImportPickLists(HostFramework, Computer.JustFileNameNoExt(fi1.Name), fi1.FullName)
              Next
            End If
          Catch ex As Exception
            LogError.Write(ex, "fileTypePICKLISTS = True")
          End Try
        End If
      Else
        ' The file filter also returns the .dtb itself, but no flag selects .dtb, so it is never
        ' copied.
        For Each fi1 As System.IO.FileInfo In TempFolder.GetFiles(tempFolderName & ".*")
          Dim originalDTBFilePath As String = fi1.FullName
          Dim DestinationFilePath As String = String.Empty
          If Len(fi1.Name) - Len(fi1.Name.Replace(".", "")) > 1 Then
            DestinationFilePath = PreferenceFolderShared & NewTable.Name & "\" & fi1.Name.Substring(fi1.Name.IndexOf(".") + 1)
          Else
            DestinationFilePath = PreferenceFolderShared & NewTable.Name & "\" & fi1.Name
          End If
          Dim blnSpecialFileToCopy As Boolean = False
          If Not System.IO.Directory.Exists(PreferenceFolderShared & NewTable.Name & "\") Then
            System.IO.Directory.CreateDirectory(PreferenceFolderShared & NewTable.Name.ToUpper & "\")
          End If
          If fi1.Extension.ToUpper = ".JPG" Then blnSpecialFileToCopy = True
          If fileTypeDLY And fi1.Extension.ToUpper = ".DLY" Or fileTypeDLY And fi1.Extension.ToUpper = ".ATTACHEDLIST" Then blnSpecialFileToCopy = True
          If fileTypeLAY And fi1.Extension.ToUpper = ".LAYOUT" Then blnSpecialFileToCopy = True
          If fileTypeRULE And fi1.Name.ToUpper.Contains(".ColorRules.XML".ToUpper) Then blnSpecialFileToCopy = True
          If fileTypeMATH And fi1.Name.ToUpper.Contains(".MathFunctions.XML".ToUpper) Then blnSpecialFileToCopy = True
          If fileTypeDOC And fi1.Extension.ToUpper = ".DOC" Then blnSpecialFileToCopy = True
          If fileTypeRTF And fi1.Extension.ToUpper = ".RTF" Then blnSpecialFileToCopy = True
          If fileTypeTPL And fi1.Extension.ToUpper = ".TPL" Then blnSpecialFileToCopy = True
          ' Both the ToolbarTop and Toolbar XML names count as toolbar files.
          If fileTypeTOOL And fi1.Name.ToUpper.Contains(".ToolbarTop.xml".ToUpper) Then blnSpecialFileToCopy = True
          If fileTypeTOOL And fi1.Name.ToUpper.Contains(".Toolbar.XML".ToUpper) Then blnSpecialFileToCopy = True
          If blnSpecialFileToCopy Then
            If DestinationFilePath.ToUpper.EndsWith(NewTable.Name.ToUpper & ".JPG") Then
              ' In this layout, the table's picture is written under the new table's name in the
              ' preferences root.
              System.IO.File.Copy(originalDTBFilePath, PreferenceFolderShared & NewTable.Name & ".JPG", True)
            ElseIf System.IO.File.Exists(DestinationFilePath) Then
              If Overwrite Then
                System.IO.File.Copy(originalDTBFilePath, DestinationFilePath, True)
              End If
            Else
              System.IO.File.Copy(originalDTBFilePath, DestinationFilePath)
            End If
          End If
        Next
      End If
      ' A failed cleanup is ignored, so leftover temp files never change the True result.
      Try
        System.IO.Directory.Delete(tempFolderRoot, True)
      Catch ex As Exception

      End Try
      Return True
    Catch ex As Exception
      Try
        ' This cleanup is best effort, so the original exception is the one that reaches the
        ' caller.
        If System.IO.Directory.Exists(tempFolderRoot) Then System.IO.Directory.Delete(tempFolderRoot, True)
      Catch
      End Try
      Throw ex
    End Try
  End Function
  ''' <summary>
  ''' Lists the table names held in a settings zip, one per top-level .dtb file. Any file whose path
  ''' contains ACTData.GALLANEX_RELATION_ENTITY_NAME is left out. The extracted temp folder is
  ''' deleted before returning.
  ''' </summary>
  Public Shared Function GetCustomTableNamesFromSettingsZip(ByVal HostFramework As ActFramework _
  , ByVal PreferenceFolderShared As String, ByVal ZipFilePathAndName As String, ByVal Password As String) As ArrayList
    Try
      Dim tempFolderRoot As String = System.IO.Path.GetTempPath() & Computer.JustFileNameNoExt(System.IO.Path.GetRandomFileName) & "\"
      System.IO.Directory.CreateDirectory(tempFolderRoot)
      Dim TempFolder As New System.IO.DirectoryInfo(tempFolderRoot)
      Dim myArray As New ArrayList
      Zip.ZipUtil.UnZipFiles(ZipFilePathAndName, tempFolderRoot, Password, False)
      For Each fi As System.IO.FileInfo In TempFolder.GetFiles("*.dtb")
        Dim blnContinue As Boolean = False
        If fi.FullName.ToUpper.Contains(ACTData.GALLANEX_RELATION_ENTITY_NAME) Then
          blnContinue = True
        End If
        If Not blnContinue Then
          myArray.Add(Computer.JustFileNameNoExt(fi.FullName))
        End If
      Next
      ' A failed cleanup is ignored, so the list is still returned.
      Try
        System.IO.Directory.Delete(tempFolderRoot, True)
      Catch ex As Exception

      End Try
      Return myArray
    Catch ex As Exception
      Throw ex
    End Try
  End Function
  ''' <summary>
  ''' Returns the full paths of top-level extracted files matching "*." &amp; Extension, so
  ''' Extension is given without its dot, e.g. "xml". When LeaveOnDrive is False the folder is
  ''' deleted before the paths are returned. When it is True the folder stays on disk, and removing
  ''' it is left to the caller.
  ''' </summary>
  Public Shared Function GetFilesFromSettingsZip(ByVal HostFramework As ActFramework _
  , ByVal PreferenceFolderShared As String, ByVal ZipFilePathAndName As String, ByVal Password As String, ByVal Extension As String _
  , ByVal LeaveOnDrive As Boolean) As ArrayList
    Try
      Dim tempFolderRoot As String = System.IO.Path.GetTempPath() & Computer.JustFileNameNoExt(System.IO.Path.GetRandomFileName) & "\"
      System.IO.Directory.CreateDirectory(tempFolderRoot)
      Dim TempFolder As New System.IO.DirectoryInfo(tempFolderRoot)
      Dim myArray As New ArrayList
      Zip.ZipUtil.UnZipFiles(ZipFilePathAndName, tempFolderRoot, Password, False)
      For Each fi As System.IO.FileInfo In TempFolder.GetFiles("*." & Extension)
        myArray.Add(fi.FullName)
      Next
      Try
        If Not LeaveOnDrive Then
          System.IO.Directory.Delete(tempFolderRoot, True)
        End If
      Catch ex As Exception

      End Try
      Return myArray
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Filter criteria that match rows whose column starts with the given text.
  ''' </summary>
  Class CustomSubEntitytFilter
    Implements IFilterCriteria
    Private SQLClause As String

    Friend Sub New(ByVal cf As CustomEntityFieldDescriptor, ByVal Argument As String)
      ' Single quotes are doubled so the argument stays inside the literal. For example, column
      ' Name with the argument O'Br gives [Name] LIKE 'O''Br%'.
      SQLClause = String.Format("[{0}] LIKE '{1}%'", cf.ColumnName, Replace(Argument, "'", "''"))
    End Sub
    Function GetClause() As String Implements Act.Framework.IFilterCriteria.GetClause
      Return SQLClause
    End Function
  End Class

  Public Delegate Sub EventHandlerEntity(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)

End Class
Public Class CustomEntityDescriptorDisplayNameSort
  Implements System.Collections.Generic.IComparer(Of Object)



  ''' <summary>
  ''' DisplayName is resolved late-bound on Object, and both sides are lower-cased, so the order
  ''' ignores case. An argument with no DisplayName member fails at run time.
  ''' </summary>
  Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.Generic.IComparer(Of Object).Compare
    Return CStr(LCase(x.DisplayName)).CompareTo(CStr(LCase(y.DisplayName)))
  End Function
  Private Function xxx() As Object
    Select Case "Low".ToUpper
      Case "HIGH"
        Return 4.800000000000001
      Case "MEDIUM"
        Return 2.4000000000000004
      Case "LOW"
        Return 1.2000000000000002
      Case Else
        Return 0
    End Select
  End Function
End Class
