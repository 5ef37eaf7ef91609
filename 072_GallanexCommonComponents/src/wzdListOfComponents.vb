' Runs a modal dialog that lets the user pick an Act! record type, a field from that type, up to
' three field names and a date or age display format. The constructor fills the record-type and
' format combos, and selecting a record type runs PopulateFields, so the field list is filled
' during construction. The OK button and a double-click on the field list both close the dialog
' with an OK result. The caller then reads the Get* and *FieldStatus properties, which read the
' controls' current selections directly.
Imports Act.UI
Imports Act.Framework
Imports Act.Shared
Imports Gallanex.Common.Classes
Imports Act.Framework.Database


Public Class wzdListOfComponents
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private ACTTableName As ACTData.ACTTableName
    Private FieldDataType As FieldDataType
    Private lAllFields As Boolean
    Private lAge As Boolean
    Private mColumn1Name As String = ""
    Private mColumn2Name As String = ""
    Private mColumn3Name As String = ""
    Private ContactFieldOFF As Boolean
    Private CompanyFieldOFF As Boolean
    Private EmailFieldOFF As Boolean
    ''' <summary>
    ''' Wraps the check box directly with no backing field, so reading it after the dialog closes
    ''' returns the box's final state.
    ''' </summary>
    Public Property ContactFieldStatus() As Boolean
        Get
            Return chkContact.Checked
        End Get
        Set(ByVal value As Boolean)
            chkContact.Checked = value
        End Set
    End Property
    Public Property CompanyFieldStatus() As Boolean
        Get
            Return chkCompany.Checked
        End Get
        Set(ByVal value As Boolean)
            chkCompany.Checked = value
        End Set
    End Property
    Public Property EmailFieldStatus() As Boolean
        Get
            Return chkEmail.Checked
        End Get
        Set(ByVal value As Boolean)
            chkEmail.Checked = value
        End Set
    End Property
    ''' <summary>
    ''' Needs an item selected in cboField1: if SelectedItem is Nothing, reading Text throws.
    ''' </summary>
    Public ReadOnly Property GetField1Name() As String
        Get
            Return cboField1.SelectedItem.Text
        End Get
    End Property
    Public ReadOnly Property GetField2Name() As String
        Get
            Return cboField2.SelectedItem.Text
        End Get
    End Property
    Public ReadOnly Property GetField3Name() As String
        Get
            Return cboField3.SelectedItem.Text
        End Get
    End Property

    ''' <summary>
    ''' Returns the selected list item's value as a string, not its display text. It throws if
    ''' nothing is selected.
    ''' </summary>
    Public ReadOnly Property GetFieldName() As String
        Get
            Return lstFields.SelectedItem.value.ToString
        End Get
    End Property
    Public ReadOnly Property GetTableName() As ACTData.ACTTableName
        Get
            ' The combo item is an ObjectNamed wrapper; its Value holds the ACTTableName enum
            ' stored in the constructor, so it is unwrapped and then cast back.
            Return CType(CType(cboTableType.SelectedItem.Value, Gallanex.Common.Classes.Objects.ObjectNamed).Value, ACTData.ACTTableName)
        End Get
    End Property
    ''' <summary>
    ''' Returns the selected item's value as the format. A value of "Character", in any letter case,
    ''' is turned into an empty string. With no selection it returns String.Empty, so callers never
    ''' receive Nothing.
    ''' </summary>
    Public ReadOnly Property GetFormatString() As String
        Get
            Dim DateString As String
            If Not UiCmbFormat.SelectedValue Is Nothing Then
                DateString = ""
                DateString = Me.UiCmbFormat.SelectedValue.ToString
                If DateString.ToUpper = "CHARACTER" Then DateString = ""

                Return DateString
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ''' <summary>
    ''' The lAge flag only chooses which format list is built here. ACTTableName chooses the record
    ''' type that is selected first.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal ACTTableName As ACTData.ACTTableName, ByVal FieldDataType As FieldDataType, ByVal lAllFields As Boolean, ByVal lAge As Boolean, ByVal Column1Name As String, ByVal Column2Name As String, ByVal Column3Name As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        ' The host references are stored before any combo is selected, because selecting a table
        ' type raises SelectedIndexChanged and runs PopulateFields inside this constructor.
        Me.HostFramework = HostFramework
        Me.ACTTableName = ACTTableName
        Me.FieldDataType = FieldDataType
        Me.lAllFields = lAllFields
        mColumn1Name = Column1Name
        mColumn2Name = Column2Name
        mColumn3Name = Column3Name

        ' The item order here must match the SelectedIndex mapping below. For example, Group is
        ' added third, so it is index 2.
        Me.cboTableType.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ACTData.ACTTableName.Contact, "Contact"))
        Me.cboTableType.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ACTData.ACTTableName.Company, "Company"))
        Me.cboTableType.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ACTData.ACTTableName.Group, "Group"))
        Me.cboTableType.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ACTData.ACTTableName.Opportunity, "Opportunity"))
        ' Displays each ObjectNamed by its Name property, such as "Contact", rather than by its
        ' enum value.
        Me.cboTableType.DisplayMember = "Name"

        Try
            ' A table value outside these four cases leaves no selection, so the handler does not
            ' fire and the field list stays empty.
            Select Case Me.ACTTableName
                Case ACTData.ACTTableName.Contact
                    Me.cboTableType.SelectedIndex = 0
                Case ACTData.ACTTableName.Company
                    Me.cboTableType.SelectedIndex = 1
                Case ACTData.ACTTableName.Group
                    Me.cboTableType.SelectedIndex = 2
                Case ACTData.ACTTableName.Opportunity
                    Me.cboTableType.SelectedIndex = 3
            End Select


            ' Age mode offers units of elapsed time. Index 3 makes "Years" the default.
            If lAge = True Then
                Me.UiCmbFormat.Items.Add("Days")
                Me.UiCmbFormat.Items.Add("Months")
                Me.UiCmbFormat.Items.Add("Months, Days")
                Me.UiCmbFormat.Items.Add("Years")
                Me.UiCmbFormat.Items.Add("Years, Months")
                Me.UiCmbFormat.Items.Add("Years, Months, Days")
                Me.UiCmbFormat.SelectedIndex = 3

            Else
                ' Each entry shows the current moment rendered in that format as a preview, paired
                ' with the format string. For example, the "yyyy-MM-dd" entry previews today's
                ' date in that layout.
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("d"), "Date")
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("MMMM dd, yyyy"), "MMMM dd, yyyy")
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("g"), "Date And Time")
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("dddd, MMMM dd, yyyy"), "dddd, MMMM dd, yyyy")
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("f"), "f")
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("F"), "F")
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("t"), "t")
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("T"), "T")
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("r"), "r")
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("s"), "s")
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("yyyy-MM-dd"), "yyyy-MM-dd")
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("M"), "m")
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("Y"), "Y")
                ' A suffix is appended to the preview to label short outputs, because a bare year
                ' or day number alone would be unclear.
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("yyyy") & " {4 digit year}", "yyyy")
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("yy") & " {2 digit year}", "yy")
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("MMM"), "MMM")
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("MMM dd"), "MMM dd")
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("MMM, yyyy"), "MMM, yyyy")
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("MM-yyyy"), "MM-yyyy")

                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("dd") & " {Day of month}", "dd")
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("MM") & " {Month of year}", "MM")
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("ddd") & " {Day Name}", "ddd")
                Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("dddd") & " {Day Name Long}", "dddd")
                Me.UiCmbFormat.SelectedIndex = 0
            End If
        Catch ex As Exception
            Dim str As String = ""
        End Try

    End Sub

    Private Sub myLoad() Handles MyBase.Load
    End Sub



    ''' <summary>
    ''' Lets a double-click on a field accept the dialog in the same way as the OK button.
    ''' </summary>
    Private Sub lstCustomTables_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFields.DoubleClick
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cboTableType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTableType.SelectedIndexChanged
        PopulateFields()
    End Sub

    ''' <summary>
    ''' After the add-field call, the list is refilled for the current table type so that a field
    ''' just created can be chosen.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ACTAPPFunctions.AddField(Me.HostApplication)
        PopulateFields()
    End Sub
End Class
