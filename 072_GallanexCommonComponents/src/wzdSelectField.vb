' A dialog for choosing one field from one of four table types: Contact, Company, Group or
' Opportunity. The constructor fills the table combo and selects the entry for the requested
' table. That selection raises SelectedIndexChanged, which calls PopulateFields, so the field list
' is filled before the constructor searches it for the preselected field name. The caller reads
' the choice back through GetFieldName and GetTableName.
Imports Act.Framework.ComponentModel
Imports Act.Framework.Base
Imports Act.Framework.Database
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Classes.CustomControls
Imports DevExpress.XtraEditors
Imports Gallanex.Common.Classes.CustomObjects
Imports Act.Framework.Collections
Imports DevExpress.XtraEditors.Controls
Public Class wzdSelectField
    Inherits FormGallanex
#Region "physical declares"
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private ACTTableName As Classes.ACTData.ACTTableName
    Private FieldDataType As Act.Framework.Database.FieldDataType
    ''' <summary>
    ''' Starts as True, but the constructor always overwrites it with the value passed in.
    ''' </summary>
    Private lAllFields As Boolean = True
#End Region
#Region "properties"
    ''' <summary>
    ''' Reads the selected item's value through late binding, so a field must be selected before
    ''' this is called.
    ''' </summary>
    Public ReadOnly Property GetFieldName As String
        Get
            Return lstFields.SelectedItem.value.ToString
        End Get
    End Property
    ''' <summary>
    ''' Unwraps the ObjectNamed value to an Integer and converts it to the table enum. A table entry
    ''' must be selected before this is called.
    ''' </summary>
    Public ReadOnly Property GetTableName As Classes.ACTData.ACTTableName
        Get
            Return CInt(CType(Me.cboTableType.SelectedItem, Objects.ObjectNamed).Value)
        End Get
    End Property
#End Region
#Region "constructor"
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal ACTTableName As Classes.ACTData.ACTTableName, ByVal FieldDataType As Act.Framework.Database.FieldDataType, ByVal lAllFields As Boolean, ByVal fieldName As String)
        ' This call is required by the designer.
        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ACTTableName = ACTTableName
        Me.FieldDataType = FieldDataType
        Me.lAllFields = lAllFields
        ' The order of these items matters: the Select Case below maps Contact to index 0, Company
        ' to 1, Group to 2 and Opportunity to 3.
        Me.cboTableType.Items.Add(New Objects.ObjectNamed(Classes.ACTData.ACTTableName.Contact, "Contact"))
        Me.cboTableType.Items.Add(New Objects.ObjectNamed(Classes.ACTData.ACTTableName.Company, "Company"))
        Me.cboTableType.Items.Add(New Objects.ObjectNamed(Classes.ACTData.ACTTableName.Group, "Group"))
        Me.cboTableType.Items.Add(New Objects.ObjectNamed(Classes.ACTData.ACTTableName.Opportunity, "Opportunity"))
        Me.cboTableType.DisplayMember = "Name"
        Try
            ' The combo starts with no selection (index -1), so setting any index here raises the
            ' change event and fills lstFields before the search loop runs.
            Select Case Me.ACTTableName
                Case Classes.ACTData.ACTTableName.Contact
                    Me.cboTableType.SelectedIndex = 0
                Case Classes.ACTData.ACTTableName.Company
                    Me.cboTableType.SelectedIndex = 1
                Case Classes.ACTData.ACTTableName.Group
                    Me.cboTableType.SelectedIndex = 2
                Case Classes.ACTData.ACTTableName.Opportunity
                    Me.cboTableType.SelectedIndex = 3
            End Select
            ' Any exception here is swallowed. For a table type outside the four cases nothing is
            ' selected and no field is selected either.
            For Each item As Object In Me.lstFields.Items
                ' Compares as text and selects only the first match; if no item matches, the
                ' selection is left unchanged.
                If item.value.ToString = fieldName Then
                    Me.lstFields.SelectedItem = item
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "events"
    Private Sub cboTableType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTableType.SelectedIndexChanged
        PopulateFields()
    End Sub
    ''' <summary>
    ''' Calls AddField on the host application, then rebuilds the list so a field added there can be
    ''' chosen.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ACTAPPFunctions.AddField(HostApplication)
        PopulateFields()
    End Sub
#End Region
End Class
