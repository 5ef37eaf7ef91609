' Implements a dialog for choosing a table type, one of its fields and a display format, either a
' date pattern or an age span. The constructor fills both combos and selects the starting table,
' and that selection runs PopulateFields through the table combo's change handler. After the
' dialog closes with OK, from the OK button or a double-click on the field list, the caller reads
' GetTableName, GetFieldName and GetFormatString.
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.Objects
Imports DevExpress.XtraEditors.Controls

Public Class wzdSelectDateField
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private ACTTableName As Gallanex.Common.Classes.ACTData.ACTTableName
    Private FieldDataType As Act.Framework.Database.FieldDataType
    Private lAllFields As Boolean
    Private lAge As Boolean
    ''' <summary>
    ''' Returns the selected field item's value as text, so a field must be selected before this is
    ''' read.
    ''' </summary>
    ReadOnly Property GetFieldName() As String
        Get
            Return lstFields.SelectedItem.value.ToString

        End Get
    End Property

    ReadOnly Property GetTableName() As Gallanex.Common.Classes.ACTData.ACTTableName
        Get
            ' The selected combo item's Value is the ObjectNamed added in the constructor, and
            ' that object's own Value is cast back to the table enum.
            Return CType(CType(cboTableType.SelectedItem.Value, ObjectNamed).Value, Gallanex.Common.Classes.ACTData.ACTTableName)
        End Get
    End Property


    ReadOnly Property GetFormatString() As String
        Get
            ' Both "no selection" and any casing of "CHARACTER" (for example "Character") come
            ' back as an empty string, so callers cannot tell these two cases apart.
            If UiCmbFormat.SelectedValue IsNot Nothing Then
                Dim lcString As String = ""
                lcString = UiCmbFormat.SelectedValue.ToString
                If lcString.toupper = "CHARACTER" Then
                    lcString = ""
                End If

                Return lcString
            Else
                Return String.Empty
            End If
        End Get
    End Property


    ''' <summary>
    ''' The shorter overloads pass False for lAllFields and lAge.
    ''' </summary>
    Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal ACTTableName As Gallanex.Common.Classes.ACTData.ACTTableName, ByVal FieldDataType As Act.Framework.Database.FieldDataType)
        Me.New(HostApplication, HostFramework, ACTTableName, FieldDataType, False, False)
    End Sub
    Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal ACTTableName As Gallanex.Common.Classes.ACTData.ACTTableName, ByVal FieldDataType As Act.Framework.Database.FieldDataType, ByVal lAllFields As Boolean)
        Me.New(HostApplication, HostFramework, ACTTableName, FieldDataType, lAllFields, False)
    End Sub
    ''' <summary>
    ''' InitializeComponent must run first because the code below fills the designer's combos.
    ''' </summary>
    Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal ACTTableName As Gallanex.Common.Classes.ACTData.ACTTableName, ByVal FieldDataType As Act.Framework.Database.FieldDataType, ByVal lAllFields As Boolean, ByVal lAge As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The fields are assigned before any SelectedIndex is set, because that raises
        ' SelectedIndexChanged and PopulateFields may already need them.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ACTTableName = ACTTableName
        Me.FieldDataType = FieldDataType
        Me.lAllFields = lAllFields
        ' The order these items are added in must match the indexes 0 to 3 used in the Select Case
        ' below.
        cboTableType.Items.Add(New ObjectNamed(ACTTableName.CONTACT, "Contact"))
        cboTableType.Items.Add(New ObjectNamed(ACTTableName.COMPANY, "Company"))
        cboTableType.Items.Add(New ObjectNamed(ACTTableName.GROUP, "Group"))
        cboTableType.Items.Add(New ObjectNamed(ACTTableName.OPPORTUNITY, "Opportunity"))
        cboTableType.DisplayMember = "Name"

        Try
            ' A table value outside these four cases leaves the combo with no selection, so
            ' PopulateFields is not triggered here.
            Select Case Me.ACTTableName
                Case Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT
                    cboTableType.SelectedIndex = 0
                Case ACTTableName.COMPANY
                    cboTableType.SelectedIndex = 1
                Case ACTTableName.GROUP
                    cboTableType.SelectedIndex = 2
                Case ACTTableName.OPPORTUNITY
                    cboTableType.SelectedIndex = 3
            End Select

            ' In age mode, preselecting index 3 picks "Years".
            If lAge Then
                UiCmbFormat.Items.Add("Days")
                UiCmbFormat.Items.Add("Months")
                UiCmbFormat.Items.Add("Months, Days")
                UiCmbFormat.Items.Add("Years")
                UiCmbFormat.Items.Add("Years, Months")
                UiCmbFormat.Items.Add("Years, Months, Days")

                UiCmbFormat.SelectedIndex = 3
            Else
                ' Each entry shows the current date and time rendered with its pattern as a live
                ' sample, paired with the pattern or label passed as the second argument. Standard
                ' patterns such as "d" and "g" follow the current culture.
                UiCmbFormat.Items.Add(Date.Now.ToString("d"), "Date")
                UiCmbFormat.Items.Add(DateTime.Now.ToString("MMMM dd, yyyy"), "MMMM dd, yyyy")
                UiCmbFormat.Items.Add(DateTime.Now.ToString("g"), "Date And Time")
                UiCmbFormat.Items.Add(DateTime.Now.ToString("dddd, MMMM dd, yyyy"), "dddd, MMMM dd, yyyy")
                UiCmbFormat.Items.Add(DateTime.Now.ToString("f"), "f")
                UiCmbFormat.Items.Add(DateTime.Now.ToString("F"), "F")
                UiCmbFormat.Items.Add(DateTime.Now.ToString("t"), "t")
                UiCmbFormat.Items.Add(DateTime.Now.ToString("T"), "T")
                UiCmbFormat.Items.Add(DateTime.Now.ToString("r"), "r")
                UiCmbFormat.Items.Add(DateTime.Now.ToString("s"), "s")
                UiCmbFormat.Items.Add(DateTime.Now.ToString("yyyy-MM-dd"), "yyyy-MM-dd")
                ' The sample uses "M" and the value is "m", and in .NET both are the same
                ' month/day standard pattern.
                UiCmbFormat.Items.Add(DateTime.Now.ToString("M"), "m")
                UiCmbFormat.Items.Add(DateTime.Now.ToString("Y"), "Y")

                ' The text in braces appears only in the sample; the paired value stays the bare
                ' pattern "yyyy".
                UiCmbFormat.Items.Add(DateTime.Now.ToString("yyyy") & " {4 digit year}", "yyyy")
                UiCmbFormat.Items.Add(DateTime.Now.ToString("yy") & " {2 digit year}", "yy")

                UiCmbFormat.Items.Add(DateTime.Now.ToString("MMM"), "MMM")
                UiCmbFormat.Items.Add(DateTime.Now.ToString("MMM dd"), "MMM dd")
                UiCmbFormat.Items.Add(DateTime.Now.ToString("MMM, yyyy"), "MMM, yyyy")
                UiCmbFormat.Items.Add(DateTime.Now.ToString("MM-yyyy"), "MM-yyyy")

                UiCmbFormat.Items.Add(DateTime.Now.ToString("dd") & " {Day of month}", "dd")
                UiCmbFormat.Items.Add(DateTime.Now.ToString("MM") & " {Month of year}", "MM")


                UiCmbFormat.Items.Add(DateTime.Now.ToString("ddd") & " {Day Name}", "ddd")
                UiCmbFormat.Items.Add(DateTime.Now.ToString("dddd") & " {Day Name Long}", "dddd")

                ' Preselects the first entry, whose paired value is "Date".
                UiCmbFormat.SelectedIndex = 0
            End If


        Catch ex As Exception
            ' Any error while filling the combos is caught and ignored, so the form still opens
            ' with whatever items were added before the error.
            Dim s As String = ""
        End Try
    End Sub

    Private Sub myLoad() Handles Me.Load
    End Sub

   
    ''' <summary>
    ''' A double-click on a field accepts the dialog the same way the OK button does.
    ''' </summary>
    Private Sub lstCustomTables_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFields.DoubleClick
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


 
    ''' <summary>
    ''' Changing the table always reruns PopulateFields, including when the constructor sets the
    ''' index.
    ''' </summary>
    Private Sub cboTableType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTableType.SelectedIndexChanged
        PopulateFields()
    End Sub

    ''' <summary>
    ''' After AddField runs against the host application, PopulateFields is called again so the list
    ''' can be reloaded for the current table.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Gallanex.Common.Classes.ACTAPPFunctions.AddField(HostApplication)
        PopulateFields()
    End Sub
End Class
