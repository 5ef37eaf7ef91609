' Shared lookup helpers over the host framework's opportunity data. They find a field descriptor
' by display name, optionally narrowed by table name, and find a pipeline stage by its ID or by a
' combined process and stage name. They also read one preference from an XML configuration file in
' the user's documents folder. Each lookup scans its collection in order and returns the first
' match, or Nothing when nothing matches or the framework is Nothing. The lookups rethrow
' exceptions, while the preference reader turns every failure into an empty string.
Imports System.Collections
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms
Imports System.Xml
Imports Act.Framework
Imports Act.Framework.ActFramework
Imports Act.Framework.Attachments
Imports Act.Framework.Opportunities
Imports Act.Framework.Utility
Imports Act.Shared.Collections
Imports Act.Utility
Imports Gallanex.Common.Utilities


Partial Public Class Opportunities
    Public Shared Function GetOpportunityFieldDescriptorByDisplayNameMutable(HostFramework As Act.Framework.ActFramework, ByVal sDisplayName As String) As MutableEntities.MutableEntityFieldDescriptor
        Try
            If HostFramework IsNot Nothing Then
                For Each Field As Object In HostFramework.Opportunities.GetFieldDescriptors
                    ' Upper-casing both sides makes the match case-insensitive. Field is typed
                    ' Object, so DisplayName is bound at run time. The return converts it to the
                    ' declared descriptor type. A Nothing display name raises an exception that is
                    ' rethrown.
                    If sDisplayName.ToUpper = Field.DisplayName.ToUpper Then Return Field
                Next
            End If

            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    Public Shared Function GetOpportunityFieldDescriptorByDisplayName(HostFramework As Act.Framework.ActFramework, ByVal sDisplayName As String) As Act.Framework.Opportunities.OpportunityFieldDescriptor
        Try
            If HostFramework IsNot Nothing Then
                For Each Field As Object In HostFramework.Opportunities.GetFieldDescriptors
                    ' This uses the same case-insensitive rule as the mutable variant but returns
                    ' the framework's own descriptor type.
                    If sDisplayName.ToUpper = Field.DisplayName.ToUpper Then Return Field
                Next
            End If

            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function GetOpportunityFieldDescriptorByDisplayName(HostFramework As Act.Framework.ActFramework, ByVal sDisplayName As String, ByVal sTableName As String) As Act.Framework.Opportunities.OpportunityFieldDescriptor
        Try
            If HostFramework IsNot Nothing Then
                For Each Field As Object In HostFramework.Opportunities.GetFieldDescriptors
                    ' Both the display name and the table name must match, and And evaluates both
                    ' sides every time. A name such as "Status" that appears in two tables is
                    ' resolved only by its table.
                    If sDisplayName.ToUpper = Field.DisplayName.ToUpper And sTableName.ToUpper = Field.TableName.ToUpper Then Return Field
                Next
            End If

            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the Stage from an Opportunity's Stage Id.
    ''' </summary>
    Public Shared Function GetStagebyStageID(HostFramework As ActFramework, ByVal sStageID As String) As Act.Framework.Opportunities.Stage
        Try
            If HostFramework IsNot Nothing Then
                For Each Process In HostFramework.StageManager.Processes
                    For Each Stage In Process.Stages
                        ' The ID's string form must equal sStageID exactly. Unlike the name
                        ' lookups, this comparison is case-sensitive.
                        If Stage.ID.ToString = sStageID Then Return Stage
                    Next
                Next
            End If

            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    <Obsolete("Use 'GetStagebyStageID' instead.")> _
    Public Shared Function GetStagebyStageName(HostFramework As ActFramework, ByVal sStagename As String) As Act.Framework.Opportunities.Stage
        Try
            If HostFramework IsNot Nothing Then
                For Each Process In HostFramework.StageManager.Processes
                    For Each Stage In Process.Stages
                        ' The key is built as "PROCESS - STAGE" in upper case. For example,
                        ' process "Sales" with stage "Closed" is matched by "sales - closed".
                        If Process.Name.ToString.ToUpper & " - " & Stage.Name.ToString.ToUpper = sStagename.ToString.ToUpper Then Return Stage
                    Next
                Next
            End If

            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function PreferenceValue(ByVal AttributeName As String) As String
        Try
            ' Open the file and feed it into a data.dataset
            ' query the dataset for the required attribute name
            Dim ds As DataSet = New DataSet
            Dim strXMLPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.Views.OpportunityList\ConfigV5.xml"
            ' A missing file is caught below, so the caller gets the same empty string as for an
            ' unknown preference.
            If Not IO.File.Exists(strXMLPath) Then Throw New Exception("File not found: " & strXMLPath)
            ds.ReadXml(strXMLPath)
            ' Keying the first table by PreferenceName lets Rows.Find look up a row directly.
            ' Duplicate names make this line throw, which also yields an empty string.
            ds.Tables(0).PrimaryKey = New DataColumn() {ds.Tables(0).Columns("PreferenceName")}
            ' The name is trimmed first, so " Color " finds the "Color" row.
            Dim FoundRows As DataRow = ds.Tables(0).Rows.Find(AttributeName.Trim)
            If FoundRows Is Nothing Then Return String.Empty
            ' A row with no stored value gives an empty string, not DBNull.
            If FoundRows.Item("PreferenceValue") Is System.DBNull.Value Then Return String.Empty
            Return CStr(FoundRows.Item("PreferenceValue"))
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function
    Public Shared Function GetValueOpportunityFieldString(HostFramework As Act.Framework.ActFramework, sFieldName As String, cOpportunity As Act.Framework.Opportunities.Opportunity) As String
        MessageBox.Show("Unsupported feature: GetValueOpportunityFieldString")
        Return Nothing
    End Function

    Public Shared Function GetOpportunityMergeFields(HostFramework As Act.Framework.ActFramework) As ArrayList
        Try
            ' This delegates to the overload that takes a Boolean first, passing False.
            Return GetOpportunityMergeFields(False, HostFramework)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
