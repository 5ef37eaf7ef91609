' Lets the user link each visible column of a host grid to an entity field, storing the link in
' the column's header tooltip as a bracketed field name. The constructor resolves the entity
' manager and then fills a DataTable with one row per visible column, reading any existing
' bracketed name back out of the tooltip. That table is bound to the GridEXFunctions grid, whose
' Field dropdown lists the entity's field aliases. OK writes each row's chosen field back into the
' matching column's tooltip.
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Janus.Windows.GridEX


Public Class frmMathSums

#Region "Private Vars"
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private GridEx As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' Checks bracketed names found in tooltips and supplies the aliases offered in the Field
    ''' dropdown.
    ''' </summary>
    Dim EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Holds one row per visible host column. It is bound to GridEXFunctions and read back when OK
    ''' is clicked.
    ''' </summary>
    Dim odtColumns As DataTable = New DataTable("Columns")
#End Region


    Public Sub New(ByVal HostApplication As ActApplication, _
                    ByVal HostFramework As ActFramework, _
                    ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal EntityName As String)
        MyBase.new()
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        ' Must be assigned before PopulateGridEXMathSums runs, because that method uses the
        ' manager to check names and fill the dropdown.
        EntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, EntityName)
        Me.GridEx = GridEx
        PopulateGridEXMathSums()
    End Sub


    Private Sub PopulateGridEXMathSums()
        Try
            Dim vlGrid As Janus.Windows.GridEX.GridEXValueListItemCollection
            Dim ColHdr As GridEXColumn
            Dim Start As String
            Dim ColumnName As String


            odtColumns = New DataTable("Columns")
            odtColumns.Columns.Add("Enabled", GetType(Boolean))
            odtColumns.Columns.Add("Column")
            odtColumns.Columns.Add("Field")
            odtColumns.Columns.Add("ColumnkEY")
            odtColumns.Rows.Clear()

            For Each ColHdr In Me.GridEx.RootTable.Columns
                If ColHdr.Visible = True Then


                    Start = String.Empty
                    If ColHdr.HeaderToolTip IsNot Nothing Then
                        Start = ColHdr.HeaderToolTip.ToString
                    End If

                    ' Only a tooltip containing both brackets is parsed. Any other visible column
                    ' gets a disabled row with an empty Field.
                    If Not (Start.IndexOf("[") = -1) And Not (Start.IndexOf("]") = -1) Then
                        ' For "Sum column up to [Amount]", "[" is at 17 and "]" at 24, so the
                        ' substring starts at 18 with length 6 and gives "Amount".
                        ColumnName = ColHdr.HeaderToolTip.Substring(ColHdr.HeaderToolTip.IndexOf("[") + 1, _
                            ColHdr.HeaderToolTip.IndexOf("]") - (ColHdr.HeaderToolTip.IndexOf("[") + 1))
                        ' The row is enabled and keeps its name only when the name resolves to a
                        ' field of this entity.
                        If CustomSubEntity.GetFieldDescriptorByANYString(ColumnName, EntityManager) IsNot Nothing Then
                            odtColumns.Rows.Add(True, ColHdr.Caption, ColumnName, ColHdr.Key)
                        Else
                            odtColumns.Rows.Add(False, ColHdr.Caption, String.Empty, ColHdr.Key)
                        End If
                    Else
                        odtColumns.Rows.Add(False, ColHdr.Caption, String.Empty, ColHdr.Key)
                    End If

                End If
            Next


            vlGrid = GridEXFunctions.RootTable.Columns("Field").ValueList

            vlGrid.Clear()

            ' The empty item lets the user clear a link; OK then blanks that column's tooltip.
            vlGrid.Add(New GridEXValueListItem("", ""))

            ' Populate value list
            For Each Field As CustomEntityFieldDescriptor In _
                EntityManager.GetCustomEntityFieldDescriptors
                If Field.Alias IsNot Nothing Then
                    vlGrid.Add(New Janus.Windows.GridEX.GridEXValueListItem(Field.Alias, _
                               Field.Alias))
                End If
            Next
            vlGrid.Sort()

            Global.Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXFunctions)
            GridEXFunctions.SetDataBinding(odtColumns, "")

        Catch ex As Exception
            LogError.Write(ex, "PopulateGridEXMathSums")
        End Try


    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Try


            Dim ColHdr As GridEXColumn
            Dim Dr As DataRow

            For Each Dr In odtColumns.Rows
                ColHdr = Nothing

                ' Rows carry the column Key, so each row finds its host column even when two
                ' columns share a caption.
                ColHdr = Me.GridEx.RootTable.Columns.Item(Dr("ColumnKey"))
                If ColHdr IsNot Nothing Then
                    If Dr("Field").ToString = String.Empty Then
                        ColHdr.HeaderToolTip = String.Empty
                    Else
                        ' Writes the same bracketed format that PopulateGridEXMathSums parses, so
                        ' reopening the form shows the saved link.
                        ColHdr.HeaderToolTip = "Sum column up to [" + Dr("Field") + "]"
                    End If
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub
End Class
