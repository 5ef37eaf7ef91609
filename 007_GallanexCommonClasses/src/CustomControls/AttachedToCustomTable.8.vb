' Sets up this control part's in-memory data set, which holds a single "subItems" table with Guid
' columns ID and RecordManagerID and an Object column ACTSubEntityItem, fixed to the en-US locale.
' It also forwards validation to the base control and declares the delegates and the GridMode enum
' it uses.
Namespace CustomControls

    Partial Public Class AttachedToCustomTable
        Inherits Gallanex.Common.Classes.CustomControls.usrAttachedToCustomTable

        Private Sub InitializeComponent()
            oDSsubItems = New System.Data.DataSet()
            subItems = New System.Data.DataTable()
            DataColumn1 = New System.Data.DataColumn()
            DataColumn2 = New System.Data.DataColumn()
            DataColumn3 = New System.Data.DataColumn()
            CType(oDSsubItems, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(subItems, System.ComponentModel.ISupportInitialize).BeginInit()
            SuspendLayout()
            ' 
            ' oDSsubItems
            ' 
            oDSsubItems.DataSetName = "oDSsubItems"
            oDSsubItems.Locale = New System.Globalization.CultureInfo("en-US")
            oDSsubItems.Tables.AddRange(New System.Data.DataTable() {subItems})
            ' 
            ' subItems
            ' 
            subItems.Columns.AddRange(New System.Data.DataColumn() {DataColumn1, DataColumn2, DataColumn3})
            subItems.TableName = "subItems"
            ' 
            ' DataColumn1
            ' 
            DataColumn1.ColumnName = "ID"
            DataColumn1.DataType = GetType(System.Guid)
            ' 
            ' DataColumn2
            ' 
            DataColumn2.ColumnName = "RecordManagerID"
            DataColumn2.DataType = GetType(System.Guid)
            ' 
            ' DataColumn3
            ' 
            DataColumn3.ColumnName = "ACTSubEntityItem"
            DataColumn3.DataType = GetType(Object)
            ' 
            ' AttachedToCustomTable
            ' 
            AutoScaleDimensions = New System.Drawing.SizeF(6.0F, 13.0F)
            Name = "AttachedToCustomTable"
            CType(oDSsubItems, System.ComponentModel.ISupportInitialize).EndInit()
            CType(subItems, System.ComponentModel.ISupportInitialize).EndInit()
            ResumeLayout(False)

        End Sub

        ''' <summary>
        ''' Every Validating event of this control runs the base class validation.
        ''' </summary>
        Private Sub ValidatingRelay(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
            MyBase_Validating()
        End Sub

        ''' <summary>
        ''' With no Handles clause, this runs only if it is attached elsewhere, and then it checks
        ''' the custom table name again on each repaint.
        ''' </summary>
        Private Sub PaintRelay(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
            CheckForCustomTableName()
        End Sub

        Public Delegate Sub EventHandlerCommand(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs, ByVal AttachedToCustomTable As AttachedToCustomTable, ByVal canceled As Boolean)

        Public Delegate Sub EventHandlerEntity(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)

        ''' <summary>
        ''' The values are explicit, so numbers that are stored or compared stay the same if
        ''' members are reordered.
        ''' </summary>
        Public Enum GridMode As Integer
            Contact = 0
            Company = 1
            Group = 2
            ContactList = 3
            CompanyList = 4
            GroupList = 5
        End Enum

        Public Delegate Sub SetDataBindingCallback()

        Public Delegate Sub SetDataSourceCallback()

    End Class

End Namespace
