' A wizard form that shows the company option as three radio buttons and exposes the checkbox,
' combo box and list selections as properties. The constructor checks one radio button from a
' numeric option code, keeps the three column names in private fields and then calls
' PopulateFields. GetCompanyOption turns the radio buttons back into the same 1–3 code.
Imports Act.Framework
Imports Act.UI

Partial Public Class wzdSelectCompanyType

#Region "Declarations"
  Private HostApplication As ActApplication
  Private HostFramework As ActFramework

  ''' <summary>
  ''' This and the next two flag properties keep no state of their own: they read and write the
  ''' checkbox directly.
  ''' </summary>
  Public Property ContactFieldStatus() As Boolean
    Get
      Return chkContact.Checked
    End Get
    Set(value As Boolean)
      chkContact.Checked = value
    End Set
  End Property

  Public Property CompanyFieldStatus() As Boolean
    Get
      Return chkCompany.Checked
    End Get
    Set(value As Boolean)
      chkCompany.Checked = value
    End Set
  End Property

  Public Property EmailFieldStatus() As Boolean
    Get
      Return chkEmail.Checked
    End Get
    Set(value As Boolean)
      chkEmail.Checked = value
    End Set
  End Property

  ''' <summary>
  ''' The text is read from the combo box's current selection each time the property is read.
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

  Public ReadOnly Property GetFieldName() As String
    Get
      Return lstFields.SelectedItem.value.ToString
    End Get
  End Property

  ''' <summary>
  ''' The order of checks is Static, Dynamic, Both. If no radio button is checked, it returns 1, the
  ''' same as Static.
  ''' </summary>
  Public ReadOnly Property GetCompanyOption() As Integer
    Get
      If radOptionStatic.Checked = True Then
        Return 1
      ElseIf radOptionDynamic.Checked = True Then
        Return 2
      ElseIf radOptionBoth.Checked = True Then
        Return 3
      Else
        Return 1
      End If
    End Get
  End Property

  Private mColumn1Name As String = ""
  Private mColumn2Name As String = ""
  Private mColumn3Name As String = ""
#End Region

#Region "Constructor"

  Public Sub New(ByVal HostApplication As ActApplication,
                 ByVal HostFramework As ActFramework,
                 ByVal CompanyOption As Integer, ByVal Column1Name As String, ByVal Column2Name As String, ByVal Column3Name As String)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Me.HostApplication = HostApplication
    Me.HostFramework = HostFramework

    ' Any code other than 2 or 3, for example 0 or 7, checks Static, so GetCompanyOption then
    ' returns 1.
    If CompanyOption = 1 Then
      radOptionStatic.Checked = True
    ElseIf CompanyOption = 2 Then
      radOptionDynamic.Checked = True
    ElseIf CompanyOption = 3 Then
      radOptionBoth.Checked = True
    Else
      radOptionStatic.Checked = True
    End If

    ' The column names are stored before PopulateFields is called.
    mColumn1Name = Column1Name
    mColumn2Name = Column2Name
    mColumn3Name = Column3Name

    PopulateFields()
  End Sub

#End Region

End Class
