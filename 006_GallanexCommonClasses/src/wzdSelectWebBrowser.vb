' A dialog for editing a web address. The address is seeded from the constructor, and field
' placeholders picked in a field-selection dialog can be added to it. The caller reads the final
' text through GetWebAddress once the dialog closes. When the table is the custom table, the
' constructor also loads a custom sub-entity manager and logs any failure instead of throwing.
Imports Act.Framework.CustomEntities
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Persistence
Imports Gallanex.Common.Utilities
Imports ACTData
Imports Gallanex.Common.Toolkit
Imports Act.UI

Public Class wzdSelectWebBrowser

    Private HostFramework As ActFramework
    Private CustomTableName As String = String.Empty
    Private WebAddress As String = String.Empty
    Private EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private TableName As ACTData.ACTTableName

    ''' <summary>
    ''' Reads the text box directly, so it returns the current text, including edits and inserted
    ''' placeholders made after construction.
    ''' </summary>
    Public ReadOnly Property GetWebAddress() As String
        Get
            Return txtWebAddress.Text
        End Get
    End Property

    Public Sub New(ByVal hostFramework As Act.Framework.ActFramework, ByVal tableName As ACTData.ACTTableName, ByVal entityName As String, ByVal WebAddress As String)
        InitializeComponent()
        Me.HostFramework = hostFramework
        Me.TableName = tableName
        Me.CustomTableName = entityName
        Me.txtWebAddress.Text = WebAddress
        Try
            ' Only the custom table gets an entity manager; for any other table it stays Nothing.
            If TableName = ACTData.ACTTableName.TBL_CUSTOM Then
                Me.EntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, Me.CustomTableName)
            End If
        Catch ex As Exception
            LogError.Write(ex, "wzdSelectClockValues:New")
        End Try
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private _FieldDescriptor As Act.Framework.Database.FieldDescriptor
    Public Property FieldDescriptor() As FieldDescriptor
        Get
            Return _FieldDescriptor
        End Get
        Set(ByVal value As FieldDescriptor)
            _FieldDescriptor = value
        End Set
    End Property

    Private Sub btnInsertField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsertField.Click
        Try
            ' The picker offers fields of the table this dialog was opened for.
            Using dlg As New wzdSelectField(ActApplication.Instance, Me.HostFramework, Me.TableName)
                Dim result As DialogResult = dlg.ShowDialog(ActApplication.Instance)
                If result = Windows.Forms.DialogResult.OK Then
                    Me.txtWebAddress.Text = Me.txtWebAddress.Text +
                                            IIf(Me.txtWebAddress.Text = String.Empty, "", " ") +
                                            "<<" + dlg.GetFieldName + ">>"
                End If
            End Using
        Catch ex As Exception
            ' Picker errors are shown to the user rather than logged, and the text box keeps its
            ' previous text.
            System.Windows.Forms.MessageBox.Show("btnInsertField_Click:" & ex.Message)
        End Try
    End Sub
End Class
