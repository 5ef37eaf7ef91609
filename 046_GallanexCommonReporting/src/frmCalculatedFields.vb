' Lets the user view, add and remove the calculated fields of a report in the designer. The
' constructor stores the report and designer host, then fills the list box. Add and Remove change
' the report's CalculatedFields collection and then rebuild the list from it, so the list always
' mirrors the collection. Each list entry is an ObjectNamed that holds the CalculatedField itself
' as its Value.
Imports DevExpress.XtraReports
Imports DevExpress.Data
Imports DevExpress.XtraReports.UI
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports Gallanex.Common.Utilities

Public Class frmCalculatedFields

    Private Report As Gallanex.ReportDesigner.XtraReportACT
    Private DesignerHost As IDesignerHost

    ''' <summary>
    ''' The designer host is kept so Add can look up a designer for a new field when it opens the
    ''' expression editor.
    ''' </summary>
    Public Sub New(ByVal Report As Gallanex.ReportDesigner.XtraReportACT, ByVal DesignerHost As IDesignerHost)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Report = Report
        Me.DesignerHost = DesignerHost

        '' Loop through the Elements in the CalculatedFields collection and add it to our list
        PopulateCalculatedFields()

    End Sub

    Private Sub PopulateCalculatedFields()
        Try
            '' clear existing list
            Me.lstCalculatedFields.Items.Clear()
            ' The list shows ObjectNamed.DisplayName, which here is the combined
            ' name-and-expression text built below.
            Me.lstCalculatedFields.DisplayMember = "DisplayName"
            '' Now we populate the list box with the new list
            For Each CalcedField As CalculatedField In Report.CalculatedFields
                ' A field "Total" with expression "[A]*[B]" is shown as "Total
                ' [A]*[B]", with twelve spaces between the two parts.
                Me.lstCalculatedFields.Items.Add(New ObjectNamed(CalcedField, CalcedField.DisplayName & "            " & CalcedField.Expression & ""))
            Next
        Catch ex As Exception

        End Try

    End Sub


    Private Sub lstCalculatedFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCalculatedFields.DoubleClick
        Try
        Catch ex As Exception
            LogError.Write(ex, "ListBox1_DoubleClick")
        End Try
    End Sub


    ''--------------------------------------------------------------------------------------------------------------------------------------------
    '' Create a new calculatedfield in the parent report
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        Try
            ' The field is added to the report before its properties are set, so it is already in
            ' the collection when the editor opens.
            Dim CalcedField As New DevExpress.XtraReports.UI.CalculatedField
            Report.CalculatedFields.Add(CalcedField)

            CalcedField.DataSource = Report.DataSource
            CalcedField.DataMember = "CONTACT.ACTIVITY"
            CalcedField.FieldType = FieldType.None
            CalcedField.DisplayName = "Calculated3333"
            CalcedField.Name = "Calculated3333"
            CalcedField.Expression = "[DURATION]"
            ' The field takes the report's site before the designer host is asked for its
            ' designer.
            CalcedField.Site = Report.Site

            '' Now we popup the calculated field designer.
            DevExpress.Utils.Design.EditorContextHelper.EditValue(Me.DesignerHost.GetDesigner(CalcedField), CalcedField, "Expression")

            '' Update the list
            PopulateCalculatedFields()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnAdd_Click")
        End Try
    End Sub

    ''------------------------------------------------------------------------------------------------------------------------------------------------
    '' Remove the selected item from the report
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Try
            ' With no selection, SelectedItem is Nothing, so reading Value throws; the Catch below
            ' logs it and nothing is removed.
            Dim CalcedField As CalculatedField = CType(lstCalculatedFields.SelectedItem, ObjectNamed).Value
            ' The default button is Yes, so pressing Enter confirms the removal.
            If MessageBox.Show("Remove the calculated field named :" & CalcedField.Name & "?", "Impact Report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Report.CalculatedFields.Remove(CalcedField)
            End If

            ' The list is rebuilt whether or not the user confirmed.
            PopulateCalculatedFields()

        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemove_Click")
        End Try


    End Sub
End Class

'' A class for wrapping a value and its name
Public Class ObjectNamed
    Private mValue As Object
    Private mName As String
    Private mImageBytes As Byte()

    Public Sub New(ByVal value As Object, ByVal name As String)
        ' Passes Nothing as the image bytes.
        Me.New(value, name, Nothing)
    End Sub

    Public Sub New(ByVal value As Object, ByVal name As String, ByVal imageBytes As Byte())
        mValue = value
        mName = name
        mImageBytes = imageBytes
    End Sub

    Public Property Value() As Object
        Get
            Return mValue
        End Get
        Set(ByVal Value As Object)
            mValue = Value
        End Set
    End Property

    ''' <summary>
    ''' DisplayName and Name both read and write mName, so setting either one changes both.
    ''' </summary>
    Public Property DisplayName() As [String]
        Get
            Return mName
        End Get
        Set(ByVal Value As [String])
            mName = Value
        End Set
    End Property

    Public Property Name() As [String]
        Get
            Return mName
        End Get
        Set(ByVal Value As [String])
            mName = Value
        End Set
    End Property

    Public Property ImageBytes() As Byte()
        Get
            Return mImageBytes
        End Get
        Set(ByVal Value As Byte())
            mImageBytes = Value
        End Set
    End Property

End Class
