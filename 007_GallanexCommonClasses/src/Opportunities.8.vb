' Shared helpers for opportunity records in the Act! framework. They look up opportunity field
' descriptors by display name (optionally also by table), find a sales stage by its ID or by a
' "Process - Stage" label, and read a named preference from an XML config file in the user's
' Documents folder. The field and stage lookups scan linearly and return the first
' case-insensitive or exact match. They return Nothing when nothing matches or when HostFramework
' is Nothing, and rethrow any other error to the caller.
Option Explicit On

Imports Act.Framework
Imports Act.Framework.Opportunities
Imports Act.Framework.MutableEntities
Imports System.IO
Imports System.Collections

Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports DevComponents.AdvTree

Imports Microsoft.VisualBasic.PowerPacks.DataRepeater

Imports Gallanex.Common.DataRepeater
Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX

Partial Public Class Opportunities

#Region " Public Methods "

    ''' <summary>
    ''' The loop variable is Object, so DisplayName is resolved by late binding at run time, and the
    ''' matching descriptor is returned typed as MutableEntityFieldDescriptor.
    ''' </summary>
    Public Shared Function GetOpportunityFieldDescriptorByDisplayNameMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal sDisplayName As String) As Act.Framework.MutableEntities.MutableEntityFieldDescriptor

        Try

            If Not HostFramework Is Nothing Then
                Dim arrFieldDescriptors() As Act.Framework.ComponentModel.DBFieldDescriptor
                ' GetFieldDescriptors is reached through MutableEntityManager. If Opportunities is
                ' not that type, the InvalidCastException reaches the Catch and is rethrown.
                arrFieldDescriptors = CType(HostFramework.Opportunities, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
                For Each FieldDescriptor As Object In arrFieldDescriptors
                    ' ToUpper on both sides makes the match case-insensitive, so "close date"
                    ' finds "Close Date". A Nothing sDisplayName raises NullReferenceException,
                    ' which is rethrown.
                    If sDisplayName.ToUpper = FieldDescriptor.DisplayName.ToUpper Then
                        Return FieldDescriptor
                    End If
                Next
            End If

            Return Nothing

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' This is the same scan as the mutable version. The matched Object is converted to
    ''' OpportunityFieldDescriptor as it is returned.
    ''' </summary>
    Public Shared Function GetOpportunityFieldDescriptorByDisplayName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sDisplayName As String) As Act.Framework.Opportunities.OpportunityFieldDescriptor

        Try

            If Not HostFramework Is Nothing Then
                Dim arrFieldDescriptors() As Act.Framework.ComponentModel.DBFieldDescriptor
                arrFieldDescriptors = CType(HostFramework.Opportunities, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
                For Each FieldDescriptor As Object In arrFieldDescriptors
                    If sDisplayName.ToUpper = FieldDescriptor.DisplayName.ToUpper Then
                        Return FieldDescriptor
                    End If
                Next
            End If

            Return Nothing

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Both names must match, ignoring case, so a display name that is reused across tables is told
    ''' apart. And evaluates both sides, so sTableName.ToUpper runs for each descriptor checked.
    ''' </summary>
    Public Shared Function GetOpportunityFieldDescriptorByDisplayName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sDisplayName As String, ByVal sTableName As String) As Act.Framework.Opportunities.OpportunityFieldDescriptor

        Try

            If Not HostFramework Is Nothing Then
                Dim arrFieldDescriptors() As Act.Framework.ComponentModel.DBFieldDescriptor
                arrFieldDescriptors = CType(HostFramework.Opportunities, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
                For Each FieldDescriptor As Object In arrFieldDescriptors
                    If sDisplayName.ToUpper = FieldDescriptor.DisplayName.ToUpper And _
                        sTableName.ToUpper = FieldDescriptor.TableName.ToUpper Then
                        Return FieldDescriptor
                    End If
                Next
            End If

            Return Nothing

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' The match is exact and case-sensitive against the ID's string form, so sStageID must be
    ''' formatted the way ID.ToString produces it.
    ''' </summary>
    Public Shared Function GetStagebyStageID(ByVal HostFramework As ActFramework, ByVal sStageID As String) As Stage

        Try

            If Not HostFramework Is Nothing Then
                Dim pro As Act.Framework.Opportunities.Process
                Dim stg As Act.Framework.Opportunities.Stage

                ' Processes and their stages are walked in StageManager order, and the first stage
                ' whose ID matches ends the search.
                For Each pro In HostFramework.StageManager.Processes
                    For Each stg In pro.Stages
                        If stg.ID.ToString = sStageID Then
                            Return stg
                        End If
                    Next
                Next
            End If

            Return Nothing

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' The label is built as the process name, " - ", then the stage name, and compared ignoring
    ''' case. For example, process "Sales" with stage "Lead" matches "sales - lead".
    ''' </summary>
    <Obsolete("Use 'GetStagebyStageID' instead.")> _
    Public Shared Function GetStagebyStageName(ByVal HostFramework As ActFramework, ByVal sStagename As String) As Stage

        Try

            If Not HostFramework Is Nothing Then
                Dim pro As Act.Framework.Opportunities.Process
                Dim stg As Act.Framework.Opportunities.Stage

                For Each pro In HostFramework.StageManager.Processes
                    For Each stg In pro.Stages
                        If pro.Name.ToString.ToUpper + " - " + stg.Name.ToString.ToUpper = sStagename.ToString.ToUpper Then
                            Return stg
                        End If
                    Next
                Next
            End If

            Return Nothing

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' The file is read and a key is built on each call. Any failure (missing file, missing row,
    ''' null value, or a bad table) yields String.Empty, so callers cannot tell these cases apart.
    ''' </summary>
    Public Shared Function PreferenceValue(ByVal AttributeName As String) As String
        Try
            Dim configDS As DataSet = New DataSet()
            Dim file As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) + "\Gallanex Impact V4\\Gallanex.Views.OpportunityList\ConfigV4.xml"

            If Not System.IO.File.Exists(file) Then
                ' This exception is caught by the Catch below and becomes String.Empty.
                Throw New System.Exception("File not found: " + file)
            End If
            configDS.ReadXml(file)

            ' A primary key on PreferenceName lets Rows.Find look up by value. Duplicate names
            ' make this assignment throw, which also ends in String.Empty.
            configDS.Tables(0).PrimaryKey = New DataColumn() {configDS.Tables(0).Columns("PreferenceName")}
            ' Trim applies only to the requested name, not to the names stored in the file.
            Dim row As DataRow = configDS.Tables(0).Rows.Find(AttributeName.Trim())

            If row Is Nothing Then
                Return String.Empty
            End If

            If row.Item("PreferenceValue") Is DBNull.Value Then
                Return String.Empty
            End If

            ' The cell's Object value is converted implicitly to String.
            Return row.Item("PreferenceValue")
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Shows a message and returns the function's default, Nothing, without reading any field.
    ''' </summary>
    Public Shared Function GetValueOpportunityFieldString(ByVal HostFramework As Act.Framework.ActFramework, ByVal sFieldName As String, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As String
        MessageBox.Show("Unsupported feature: GetValueOpportunityFieldString")
    End Function

    ''' <summary>
    ''' Delegates to the overload that takes a Boolean first, passing False.
    ''' </summary>
    Public Shared Function GetOpportunityMergeFields(ByVal HostFramework As Act.Framework.ActFramework) As System.Collections.ArrayList

        Try
            Return GetOpportunityMergeFields(False, HostFramework)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region

End Class
