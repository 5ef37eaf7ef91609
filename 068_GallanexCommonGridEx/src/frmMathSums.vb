' Lets the user link each visible column of a host GridEX to an entity field, whose name is kept
' in the column's header tooltip between square brackets. A constructor stores the host grid and
' the entity managers, then calls PopulateGridEXMathSums. That method builds one row per visible
' column in odtColumns and binds the table to the form's GridEXFunctions grid, whose Field
' dropdown lists the parent manager's field aliases. When OK is clicked, each row's Field value is
' written back as that column's header tooltip, in the same bracketed form the population step
' reads, or the tooltip is cleared when Field is blank.
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Janus.Data
Imports Janus.Windows.GridEX
Imports CustomSubEntity = Gallanex.Common.Classes.CustomSubEntity

Public Class frmMathSums

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private GridEx As Janus.Windows.GridEX.GridEX
    Private EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Holds one row per visible host column (Enabled, caption, linked field name, column key). It
    ''' is bound to GridEXFunctions, so edits made in that grid land here and are read back on OK.
    ''' </summary>
    Private odtColumns As New DataTable("Columns")

    Public Sub New(ByVal HostApplication As ActApplication, _
                   ByVal HostFramework As ActFramework, _
                   ByVal GridEx As Janus.Windows.GridEX.GridEX, _
                   ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                   ByVal ParentManager As CustomSubEntityManager(Of CustomSubEntityGallanex))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityManager = EntityManager
        Me.ParentEntityManager = ParentManager
        Me.GridEx = GridEx
        PopulateGridEXMathSums()

    End Sub

    ''' <summary>
    ''' Looks up the entity manager from its name. ParentEntityManager stays Nothing here, so the
    ''' Field dropdown then offers only the blank entry.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, _
                   ByVal HostFramework As ActFramework, _
                   ByVal GridEx As Janus.Windows.GridEX.GridEX, _
                   ByVal EntityName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityManager = CustomSubEntity.GetEntityManager(HostFramework, EntityName)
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

            For Each objGridEXColumn As Janus.Windows.GridEX.GridEXColumn In GridEx.RootTable.Columns
                If objGridEXColumn.Visible Then
                    Dim strHeaderTooltip As String = String.Empty
                    If objGridEXColumn.HeaderToolTip IsNot Nothing Then
                        strHeaderTooltip = objGridEXColumn.HeaderToolTip.ToString

                    End If
                    ' Only tooltips that contain both brackets are parsed; any other column gets a
                    ' disabled row with an empty Field.
                    If (strHeaderTooltip.IndexOf("[") <> -1) And (strHeaderTooltip.IndexOf("]") <> -1) Then
                        ' Takes the text between the first "[" and the first "]". For example,
                        ' "Sum column up to [Amount]" has "[" at 17 and "]" at 24, giving
                        ' Substring(18, 6) = "Amount".
                        Dim strFieldNameInRow As String = objGridEXColumn.HeaderToolTip.Substring(objGridEXColumn.HeaderToolTip.IndexOf("[") + 1, objGridEXColumn.HeaderToolTip.IndexOf("]") - (objGridEXColumn.HeaderToolTip.IndexOf("[") + 1))

                        Dim fd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(strFieldNameInRow, EntityManager)

                        ' The row is enabled and keeps the field name only when EntityManager can
                        ' resolve it; otherwise the name is dropped and Field is left empty.
                        If fd IsNot Nothing Then
                            odtColumns.Rows.Add(True, objGridEXColumn.Caption, strFieldNameInRow, objGridEXColumn.Key)
                        Else
                            odtColumns.Rows.Add(False, objGridEXColumn.Caption, String.Empty, objGridEXColumn.Key)
                        End If
                    Else
                        odtColumns.Rows.Add(False, objGridEXColumn.Caption, String.Empty, objGridEXColumn.Key)
                    End If

                End If
            Next

            Dim objDropDown = GridEXFunctions.RootTable.Columns("Field").ValueList
            objDropDown.Clear()

            ' The blank item lets the user clear a link, which OK turns into an empty tooltip.
            objDropDown.Add(New GridEXValueListItem("", ""))

            If ParentEntityManager IsNot Nothing Then
            For Each objCustomEntityFieldDescriptor As CustomEntityFieldDescriptor In ParentEntityManager.GetCustomEntityFieldDescriptors

                ' Descriptors without an alias are skipped, because each dropdown item uses the
                ' alias as both its value and its text.
                If objCustomEntityFieldDescriptor.Alias Is Nothing Then
                    'do nothing
                Else
                    objDropDown.Add(New GridEXValueListItem(objCustomEntityFieldDescriptor.Alias, objCustomEntityFieldDescriptor.Alias))
                End If
            Next
            End If

            objDropDown.Sort()

            Global.Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXFunctions)

            GridEXFunctions.SetDataBinding(Me.odtColumns, "")

        Catch ex As Exception
            ' Any failure is logged and swallowed, leaving the form showing whatever was bound
            ' before the error.
            LogError.Write(ex, "PopulateGridEXMathSums")
        End Try
    End Sub


    Private Sub uiBtnOK_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnOK.Click
        Try

            ' Enabled is not consulted here; each row's Field value alone decides the tooltip.
            For Each mathSumRows As DataRow In Me.odtColumns.Rows

                Dim grdColumn As GridEXColumn = Nothing

                ' The row is read as "ColumnKey", while the column was added as "ColumnkEY".
                ' DataTable column lookup by name falls back to case-insensitive matching, so both
                ' names refer to the same column.
                grdColumn = GridEx.RootTable.Columns.Item(mathSumRows.Item("ColumnKey"))

                If grdColumn IsNot Nothing Then
                    If mathSumRows.Item("Field").ToString = String.Empty Then
                        grdColumn.HeaderToolTip = String.Empty
                    Else
                        ' Writes the same bracketed format that PopulateGridEXMathSums parses, so
                        ' reopening the form shows this link again.
                        grdColumn.HeaderToolTip = "Sum column up to [" + mathSumRows.Item("Field") + "]"
                    End If
                End If

            Next

        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub

End Class
