' Lets the user link each visible column of a host grid to a field alias of a custom sub-entity,
' and stores that link in the column's header tooltip as text in square brackets. The constructor
' resolves the entity manager, then builds an in-memory table with one row per visible column.
' Where a bracketed tooltip names a known field, that row's alias is filled in. The OK handler
' walks the same table and rewrites the tooltip of each column it finds, so the table must exist
' before OK is clicked.
Imports System.Data
Imports Janus.Windows.GridEX
Imports Act.Framework.MutableEntities
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes

Public Class frmMathSums


    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private GridEx As Janus.Windows.GridEX.GridEX
    Private EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Shared between the populate step, which replaces it, and the OK handler, which reads it
    ''' back.
    ''' </summary>
    Private odtColumns As DataTable = New DataTable("Columns")

    Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal EntityName As String)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        ' Must be set before PopulateGridEXMathSums runs, since both the alias check and the value
        ' list depend on it.
        EntityManager = CustomSubEntity.GetEntityManager(HostFramework, EntityName)
        Me.GridEx = GridEx

        PopulateGridEXMathSums()

    End Sub

    Private Sub PopulateGridEXMathSums()

        Try

            odtColumns = New DataTable("Columns")
            odtColumns.Columns.Add("Enabled", GetType(Boolean))
            odtColumns.Columns.Add("Column", GetType(String))
            odtColumns.Columns.Add("Field", GetType(String))
            odtColumns.Columns.Add("ColumnkEY", GetType(String))
            odtColumns.Rows.Clear()

            For Each ojcColumn As GridEXColumn In GridEx.RootTable.Columns
                If ojcColumn.Visible = True Then
                    Dim strHelpText As String = String.Empty
                    If ojcColumn.HeaderToolTip IsNot Nothing Then
                        strHelpText = ojcColumn.HeaderToolTip.ToString
                    End If
                    ' The alias is the text between the first "[" and the first "]": for "Sum
                    ' column up to [Amount]" the substring starts after "[" and runs for the index
                    ' of "]" minus that start, giving "Amount".
                    If strHelpText.IndexOf("[") <> -1 And strHelpText.IndexOf("]") <> -1 Then
                        Dim FieldAlias As String = ojcColumn.HeaderToolTip.Substring(ojcColumn.HeaderToolTip.IndexOf("[") + 1, ojcColumn.HeaderToolTip.IndexOf("]") - (ojcColumn.HeaderToolTip.IndexOf("[") + 1))
                        If CustomSubEntity.GetFieldDescriptorByANYString(FieldAlias, EntityManager) IsNot Nothing Then
                            odtColumns.Rows.Add(True, ojcColumn.Caption, FieldAlias, ojcColumn.Key)
                        Else
                            ' Unmatched columns still get a row, with Enabled False and an empty
                            ' Field, so every visible column is listed.
                            odtColumns.Rows.Add(False, ojcColumn.Caption, String.Empty, ojcColumn.Key)
                        End If
                    Else
                        odtColumns.Rows.Add(False, ojcColumn.Caption, String.Empty, ojcColumn.Key)
                    End If
                End If
            Next

            With GridEXFunctions
                Dim FieldValueList As GridEXValueListItemCollection = .RootTable.Columns("Field").ValueList

                FieldValueList.Clear()
                ' The blank item lets the user clear a link, which makes OK write an empty
                ' tooltip.
                FieldValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem("", ""))
                For Each item As CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors
                    If item.Alias IsNot Nothing Then
                        FieldValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(item.Alias, item.Alias))
                    End If
                Next
                FieldValueList.Sort()
            End With

            GridEXFunctions.GridExSetDefaultStyle()
            GridEXFunctions.SetDataBinding(odtColumns, "")

        Catch ex As Exception
            ' Errors are only logged, so the form still opens with whatever rows were built.
            LogError.Write(ex, "PopulateGridEXMathSums")
        End Try

    End Sub

    Private Sub uiBtnOK_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnOK.Click
        Try
            Dim ojcColumn As Janus.Windows.GridEX.GridEXColumn
            For Each row As DataRow In odtColumns.Rows
                ojcColumn = Nothing
                ' A row whose key no longer matches a grid column is skipped.
                ojcColumn = Me.GridEx.RootTable.Columns.Item(row("ColumnKey"))
                If ojcColumn IsNot Nothing Then
                    If row("Field").ToString = String.Empty Then
                        ojcColumn.HeaderToolTip = String.Empty
                    Else
                        ' Writes the same bracket format that PopulateGridEXMathSums parses, so
                        ' reopening the form restores the chosen alias.
                        ojcColumn.HeaderToolTip = "Sum column up to [" + row("Field") + "]"
                    End If
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub
End Class
