' Defines a DevExpress report with a fixed page frame that fetches its own data and keeps extra
' settings inside the saved layout. The top margin holds a title, a date, a page counter and four
' address-style labels, and the bottom margin holds a criteria label, a rule line, a date and a
' page counter. Each BeforePrint, and each RefreshDataSet call, replaces DataSource with whatever
' GetDataSet returns for the connection, database, dataset, query and table-name properties.
' SerializeProperties writes the settings into the layout and DeserializeProperties reads them
' back; the security entry is passed through Security.Encrypt with the report GUID as its second
' argument, so the GUID has to be restored before the role can be read.
Imports DevExpress.XtraReports.UI
Imports Gallanex.Common.Utilities

Namespace Gallanex.ReportDesigner

    Public Class XtraReportACT
        Inherits DevExpress.XtraReports.UI.XtraReport
        ''' <summary>
        ''' InitializeComponent never assigns this container, so it stays Nothing unless other code
        ''' sets it, and Dispose then skips it.
        ''' </summary>
        Private components As System.ComponentModel.IContainer = Nothing
        Friend WithEvents TopMarginBand As DevExpress.XtraReports.UI.TopMarginBand
        Friend WithEvents BottomMarginBand As DevExpress.XtraReports.UI.BottomMarginBand
        Friend WithEvents XrPageInfo1 As DevExpress.XtraReports.UI.XRPageInfo
        Friend WithEvents XrPageInfo2 As DevExpress.XtraReports.UI.XRPageInfo
        Friend WithEvents DetailBand1 As DevExpress.XtraReports.UI.DetailBand
        Private WithEvents xrlblReportName As DevExpress.XtraReports.UI.XRLabel
        Friend WithEvents XrLine1 As DevExpress.XtraReports.UI.XRLine
        Friend WithEvents XrLine2 As DevExpress.XtraReports.UI.XRLine
        ''' <summary>
        ''' These labels are private, so only this class can reach them. InitializeComponent gives
        ''' each one placeholder text and names the report script handler xrLabel1_BeforePrint,
        ''' which must exist in the report's script code.
        ''' </summary>
        Private WithEvents xrlblMyRecordAddress As DevExpress.XtraReports.UI.XRLabel
        Private WithEvents xrlblMyRecordCompany As DevExpress.XtraReports.UI.XRLabel
        Private WithEvents xrlblMyRecordCityStateZip As DevExpress.XtraReports.UI.XRLabel
        Private WithEvents xrlblMyRecordPhone As DevExpress.XtraReports.UI.XRLabel
        Friend WithEvents XrPageInfo3 As DevExpress.XtraReports.UI.XRPageInfo
        Friend WithEvents XrPageInfo5 As DevExpress.XtraReports.UI.XRPageInfo
        Friend WithEvents FormattingRule1 As DevExpress.XtraReports.UI.FormattingRule
        Private WithEvents xrlblReportQueryString As DevExpress.XtraReports.UI.XRLabel
        ''' <summary>
        ''' Only builds the band layout; every data and metadata property keeps its default until a
        ''' caller sets it or a saved layout is deserialized.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            'This call is required by the Windows Form Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call.
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' Managed members are released only on an explicit Dispose, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub


        ''' <summary>
        ''' Runs the same binding as the BeforePrint handler without printing, so the data source
        ''' reflects the current connection and query properties. Set those properties before
        ''' calling.
        ''' </summary>
        Public Sub RefreshDataSet()
            report_BeforePrint()
        End Sub

        ''' <summary>
        ''' Runs before every document build, so each preview or print queries again with the
        ''' property values current at that moment. The trailing False is passed straight to
        ''' GetDataSet.
        ''' </summary>
        Private Sub report_BeforePrint() Handles Me.BeforePrint
            Me.Report.DataSource = GetDataSet(CurrentConnectionString, CurrentDatabase, ReportDataSet, QueryString, QueryTableName, False)
        End Sub


        ''' <summary>
        ''' The string settings start as String.Empty rather than Nothing, so SerializeProperties
        ''' writes empty entries instead of missing ones. Browsable(False) hides these properties
        ''' from the designer's property grid.
        ''' </summary>
        Private _ReportDataSet As String = String.Empty
        <System.ComponentModel.Browsable(False)> _
        Public Property ReportDataSet() As String
            Get
                Return _ReportDataSet
            End Get
            Set(ByVal ReportDataSetValue As String)
                _ReportDataSet = ReportDataSetValue
            End Set
        End Property
        Private _ScriptParameters As String = String.Empty
        <System.ComponentModel.Browsable(False)> _
        Public Property ScriptParameters() As String
            Get
                Return _ScriptParameters
            End Get
            Set(ByVal ScriptParametersValue As String)
                _ScriptParameters = ScriptParametersValue
            End Set
        End Property
        Private _QueryTableName As String = String.Empty
        <System.ComponentModel.Browsable(False)> _
        Public Property QueryTableName() As String
            Get
                Return _QueryTableName
            End Get
            Set(ByVal QueryTableNameValue As String)
                _QueryTableName = QueryTableNameValue
            End Set
        End Property
        Private _QueryString As String = String.Empty
        <System.ComponentModel.Browsable(False)> _
        Public Property QueryString() As String
            Get
                Return _QueryString
            End Get
            Set(ByVal QueryStringValue As String)
                _QueryString = QueryStringValue
            End Set
        End Property
        Private _QueryLayout As String = String.Empty
        <System.ComponentModel.Browsable(False)> _
        Public Property QueryLayout() As String
            Get
                Return _QueryLayout
            End Get
            Set(ByVal QueryLayoutValue As String)
                _QueryLayout = QueryLayoutValue
            End Set
        End Property
        Private _QueryFilterEditor As String = String.Empty
        <System.ComponentModel.Browsable(False)> _
        Public Property QueryFilterEditor() As String
            Get
                Return _QueryFilterEditor
            End Get
            Set(ByVal QueryFilterEditorValue As String)
                _QueryFilterEditor = QueryFilterEditorValue
            End Set
        End Property
        Private _CurrentConnectionString As String = String.Empty
        <System.ComponentModel.Browsable(False)> _
        Public Property CurrentConnectionString() As String
            Get
                Return _CurrentConnectionString
            End Get
            Set(ByVal ConnectionStringValue As String)
                _CurrentConnectionString = ConnectionStringValue
            End Set
        End Property

        ''' <summary>
        ''' Unlike the connection string, this value is never written by SerializeProperties, so a
        ''' loaded layout has it empty until the caller sets it.
        ''' </summary>
        Private _CurrentDatabase As String = String.Empty
        <System.ComponentModel.Browsable(False)> _
        Public Property CurrentDatabase() As String
            Get
                Return _CurrentDatabase
            End Get
            Set(ByVal CurrentDatabaseValue As String)
                _CurrentDatabase = CurrentDatabaseValue
            End Set
        End Property
        ''' <summary>
        ''' Stored in the layout as the enum's numeric text, because converting a Visual Basic enum
        ''' to String yields its number.
        ''' </summary>
        Private _ReportType As ReportType
        <System.ComponentModel.Browsable(False)> _
        Public Property ReportType() As ReportType
            Get
                Return _ReportType
            End Get
            Set(ByVal ReportTypeValue As ReportType)
                _ReportType = ReportTypeValue
            End Set
        End Property

        Private _ReportGUID As Guid
        <System.ComponentModel.Browsable(False)> _
        Public Property ReportGUID() As Guid
            Get
                Return _ReportGUID
            End Get
            Set(ByVal ReportGUID As Guid)
                ' For a Guid, Nothing means Guid.Empty, so this compares against the all-empty
                ' value.
                If ReportGUID = Nothing Then
                    _ReportGUID = Nothing
                Else
                    _ReportGUID = ReportGUID
                End If
            End Set
        End Property
        Private _ReportPath As String = String.Empty
        <System.ComponentModel.Browsable(False)> _
        Public Property ReportPath() As String
            Get
                Return _ReportPath
            End Get
            Set(ByVal ReportPath As String)
                ' Also renames the report from the path. For example, C:\Reports\Sales.repx gives
                ' DisplayName "Sales" and Name "SALES.REPX". A Nothing path makes GetFileName
                ' return Nothing, so ToUpper throws after the field is already stored.
                _ReportPath = ReportPath
                Me.DisplayName = System.IO.Path.GetFileNameWithoutExtension(ReportPath)
                Me.Name = System.IO.Path.GetFileName(ReportPath).ToUpper
            End Set
        End Property

        Private _Category As String = String.Empty
        <System.ComponentModel.Browsable(False)> _
        Public Property Category() As String
            Get
                Return _Category
            End Get
            Set(ByVal Category As String)
                _Category = Category
            End Set
        End Property

        Private _Description As String = String.Empty
        <System.ComponentModel.Browsable(False)> _
        Public Property Description() As String
            Get
                Return _Description
            End Get
            Set(ByVal Description As String)
                _Description = Description
            End Set
        End Property
        Private _Author As String = String.Empty
        <System.ComponentModel.Browsable(False)> _
        Public Property Author() As String
            Get
                Return _Author
            End Get
            Set(ByVal Author As String)
                _Author = Author
            End Set
        End Property
        ''' <summary>
        ''' Kept as free text, not a Boolean; callers decide how to read it.
        ''' </summary>
        Private _HideReportRunner As String = String.Empty
        <System.ComponentModel.Browsable(False)> _
        Public Property HideReportRunner() As String
            Get
                Return _HideReportRunner
            End Get
            Set(ByVal HideReportRunner As String)
                _HideReportRunner = HideReportRunner
            End Set
        End Property

        ''' <summary>
        ''' AllUsers applies only to instances that are never deserialized; DeserializeProperties
        ''' always overwrites this field.
        ''' </summary>
        Private _SecurityRole As SecurityRoles = SecurityRoles.AllUsers
        <System.ComponentModel.Browsable(False)> _
        Public Property SecurityRole() As SecurityRoles
            Get
                Return _SecurityRole
            End Get
            Set(ByVal SecurityRole As SecurityRoles)
                _SecurityRole = SecurityRole
            End Set
        End Property

        ''' <summary>
        ''' The base layout is written first, then the custom entries by name. ReportPath and
        ''' CurrentDatabase are not saved, so the caller must set them again after loading.
        ''' </summary>
        Protected Overrides Sub SerializeProperties(ByVal serializer As DevExpress.XtraReports.Serialization.XRSerializer)
            MyBase.SerializeProperties(serializer)
            serializer.SerializeString("ReportDataSet", Me.ReportDataSet)
            serializer.SerializeString("ScriptParameters", Me.ScriptParameters)
            serializer.SerializeString("QueryTableName", Me.QueryTableName)
            serializer.SerializeString("QueryString", Me.QueryString)
            serializer.SerializeString("QueryLayout", Me.QueryLayout)
            serializer.SerializeString("QueryFilterEditor", Me.QueryFilterEditor)
            ' The enum becomes its numeric string here, which matches the "1" default that
            ' DeserializeProperties converts back.
            serializer.SerializeString("ReportType", Me.ReportType)
            serializer.SerializeString("Category", Me.Category)
            serializer.SerializeString("Description", Me.Description)
            serializer.SerializeString("Author", Me.Author)
            serializer.SerializeString("HideReportRunner", Me.HideReportRunner)
            serializer.SerializeString("CurrentConnectionString", Me.CurrentConnectionString)
            serializer.SerializeString("ReportGUID", Me._ReportGUID.ToString)
            ' The GUID text is passed to Encrypt as the second argument, so the same GUID must be
            ' restored before Decrypt can read this entry.
            serializer.SerializeString("Security", Global.Gallanex.Common.Utilities.Security.Encrypt(Me.SecurityRole.ToString, _ReportGUID.ToString))
        End Sub

        ''' <summary>
        ''' Entry names must match SerializeProperties exactly; a missing entry falls back to the
        ''' default passed in.
        ''' </summary>
        Protected Overrides Sub DeserializeProperties(ByVal serializer As DevExpress.XtraReports.Serialization.XRSerializer)
            MyBase.DeserializeProperties(serializer)
            Me.ReportDataSet = serializer.DeserializeString("ReportDataSet", "")
            Me.ScriptParameters = serializer.DeserializeString("ScriptParameters", "")
            Me.QueryTableName = serializer.DeserializeString("QueryTableName", "")
            Me.QueryString = serializer.DeserializeString("QueryString", "")
            Me.QueryLayout = serializer.DeserializeString("QueryLayout", "")
            Me.QueryFilterEditor = serializer.DeserializeString("QueryFilterEditor", "")
            ' The string is converted to the enum implicitly; a missing entry gives "1", which
            ' becomes the member with value 1.
            Me.ReportType = serializer.DeserializeString("ReportType", "1")
            Me.Category = serializer.DeserializeString("Category", "")
            Me.Description = serializer.DeserializeString("Description", "")
            Me.Author = serializer.DeserializeString("Author", "")
            Me.HideReportRunner = serializer.DeserializeString("HideReportRunner", "")
            Me.CurrentConnectionString = serializer.DeserializeString("CurrentConnectionString", "")
            ' A layout with no GUID is treated as new. It gets a fresh GUID and the Manager role,
            ' and the next save writes both.
            If serializer.DeserializeString("ReportGUID", "").ToString = String.Empty Then
                Me.ReportGUID = Guid.NewGuid
                Me.SecurityRole = SecurityRoles.Manager
            Else
                ' The GUID is set before the role is decrypted because Decrypt uses it as its
                ' second argument. Text that is not a valid GUID throws here, since this call is
                ' outside the Try.
                Me.ReportGUID = New Guid(serializer.DeserializeString("ReportGUID", "").ToString)

                ' A GUID without a Security entry falls back to Administrator.
                If serializer.DeserializeString("Security", "") = String.Empty Then
                    Me.SecurityRole = SecurityRoles.Administrator

                Else
                    Try
                        ' Decrypt and GetSecurityRole both run inside the Try, so an entry that
                        ' cannot be read or mapped also ends up as Administrator.
                        Me.SecurityRole = GetSecurityRole(Global.Gallanex.Common.Utilities.Security.Decrypt(serializer.DeserializeString("Security", ""), _ReportGUID.ToString))
                    Catch ex As Exception
                        Me.SecurityRole = SecurityRoles.Administrator
                    End Try
                End If
            End If
        End Sub

        Private Sub InitializeComponent()
            Me.TopMarginBand = New DevExpress.XtraReports.UI.TopMarginBand
            Me.xrlblReportName = New DevExpress.XtraReports.UI.XRLabel
            Me.XrLine1 = New DevExpress.XtraReports.UI.XRLine
            Me.XrPageInfo3 = New DevExpress.XtraReports.UI.XRPageInfo
            Me.xrlblMyRecordAddress = New DevExpress.XtraReports.UI.XRLabel
            Me.xrlblMyRecordCompany = New DevExpress.XtraReports.UI.XRLabel
            Me.xrlblMyRecordCityStateZip = New DevExpress.XtraReports.UI.XRLabel
            Me.xrlblMyRecordPhone = New DevExpress.XtraReports.UI.XRLabel
            Me.XrPageInfo5 = New DevExpress.XtraReports.UI.XRPageInfo
            Me.XrPageInfo1 = New DevExpress.XtraReports.UI.XRPageInfo
            Me.BottomMarginBand = New DevExpress.XtraReports.UI.BottomMarginBand
            Me.xrlblReportQueryString = New DevExpress.XtraReports.UI.XRLabel
            Me.XrLine2 = New DevExpress.XtraReports.UI.XRLine
            Me.XrPageInfo2 = New DevExpress.XtraReports.UI.XRPageInfo
            Me.DetailBand1 = New DevExpress.XtraReports.UI.DetailBand
            Me.FormattingRule1 = New DevExpress.XtraReports.UI.FormattingRule
            CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
            '
            'TopMarginBand
            '
            Me.TopMarginBand.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.xrlblReportName, Me.XrLine1, Me.XrPageInfo3, Me.xrlblMyRecordAddress, Me.xrlblMyRecordCompany, Me.xrlblMyRecordCityStateZip, Me.xrlblMyRecordPhone, Me.XrPageInfo5})
            Me.TopMarginBand.HeightF = 153.0!
            Me.TopMarginBand.Name = "TopMarginBand"
            Me.TopMarginBand.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
            Me.TopMarginBand.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
            '
            'xrlblReportName
            '
            Me.xrlblReportName.Borders = DevExpress.XtraPrinting.BorderSide.All
            Me.xrlblReportName.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.xrlblReportName.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 68.25!)
            Me.xrlblReportName.Name = "xrlblReportName"
            Me.xrlblReportName.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
            Me.xrlblReportName.Scripts.OnBeforePrint = "xrLabel1_BeforePrint"
            Me.xrlblReportName.SizeF = New System.Drawing.SizeF(474.5417!, 39.125!)
            Me.xrlblReportName.StylePriority.UseBorders = False
            Me.xrlblReportName.StylePriority.UseFont = False
            Me.xrlblReportName.StylePriority.UseTextAlignment = False
            Me.xrlblReportName.Text = """Report Name"""
            Me.xrlblReportName.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
            '
            'XrLine1
            '
            Me.XrLine1.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 148.75!)
            Me.XrLine1.Name = "XrLine1"
            Me.XrLine1.SizeF = New System.Drawing.SizeF(700.0!, 3.625!)
            '
            'XrPageInfo3
            '
            Me.XrPageInfo3.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 117.25!)
            Me.XrPageInfo3.Name = "XrPageInfo3"
            Me.XrPageInfo3.PageInfo = DevExpress.XtraPrinting.PageInfo.DateTime
            Me.XrPageInfo3.SizeF = New System.Drawing.SizeF(198.9584!, 23.0!)
            '
            'xrlblMyRecordAddress
            '
            Me.xrlblMyRecordAddress.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.xrlblMyRecordAddress.LocationFloat = New DevExpress.Utils.PointFloat(489.9998!, 86.24994!)
            Me.xrlblMyRecordAddress.Name = "xrlblMyRecordAddress"
            Me.xrlblMyRecordAddress.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
            Me.xrlblMyRecordAddress.Scripts.OnBeforePrint = "xrLabel1_BeforePrint"
            Me.xrlblMyRecordAddress.SizeF = New System.Drawing.SizeF(200.0!, 18.0!)
            Me.xrlblMyRecordAddress.StylePriority.UseFont = False
            Me.xrlblMyRecordAddress.StylePriority.UseTextAlignment = False
            Me.xrlblMyRecordAddress.Text = "MY:Address1and2"
            Me.xrlblMyRecordAddress.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
            '
            'xrlblMyRecordCompany
            '
            Me.xrlblMyRecordCompany.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.xrlblMyRecordCompany.LocationFloat = New DevExpress.Utils.PointFloat(489.9998!, 68.25!)
            Me.xrlblMyRecordCompany.Name = "xrlblMyRecordCompany"
            Me.xrlblMyRecordCompany.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
            Me.xrlblMyRecordCompany.Scripts.OnBeforePrint = "xrLabel1_BeforePrint"
            Me.xrlblMyRecordCompany.SizeF = New System.Drawing.SizeF(200.0!, 18.0!)
            Me.xrlblMyRecordCompany.StylePriority.UseFont = False
            Me.xrlblMyRecordCompany.StylePriority.UseTextAlignment = False
            Me.xrlblMyRecordCompany.Text = "MY:Company"
            Me.xrlblMyRecordCompany.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
            '
            'xrlblMyRecordCityStateZip
            '
            Me.xrlblMyRecordCityStateZip.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.xrlblMyRecordCityStateZip.LocationFloat = New DevExpress.Utils.PointFloat(489.9998!, 104.2499!)
            Me.xrlblMyRecordCityStateZip.Name = "xrlblMyRecordCityStateZip"
            Me.xrlblMyRecordCityStateZip.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
            Me.xrlblMyRecordCityStateZip.Scripts.OnBeforePrint = "xrLabel1_BeforePrint"
            Me.xrlblMyRecordCityStateZip.SizeF = New System.Drawing.SizeF(200.0!, 18.0!)
            Me.xrlblMyRecordCityStateZip.StylePriority.UseFont = False
            Me.xrlblMyRecordCityStateZip.StylePriority.UseTextAlignment = False
            Me.xrlblMyRecordCityStateZip.Text = "MY:CityStateandZip"
            Me.xrlblMyRecordCityStateZip.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
            '
            'xrlblMyRecordPhone
            '
            Me.xrlblMyRecordPhone.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.xrlblMyRecordPhone.LocationFloat = New DevExpress.Utils.PointFloat(489.9998!, 122.25!)
            Me.xrlblMyRecordPhone.Name = "xrlblMyRecordPhone"
            Me.xrlblMyRecordPhone.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
            Me.xrlblMyRecordPhone.Scripts.OnBeforePrint = "xrLabel1_BeforePrint"
            Me.xrlblMyRecordPhone.SizeF = New System.Drawing.SizeF(200.0!, 18.0!)
            Me.xrlblMyRecordPhone.StylePriority.UseFont = False
            Me.xrlblMyRecordPhone.StylePriority.UseTextAlignment = False
            Me.xrlblMyRecordPhone.Text = "MY:Phone"
            Me.xrlblMyRecordPhone.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
            '
            'XrPageInfo5
            '
            Me.XrPageInfo5.Format = "Page: {0} of {1}"
            Me.XrPageInfo5.LocationFloat = New DevExpress.Utils.PointFloat(288.0834!, 117.25!)
            Me.XrPageInfo5.Name = "XrPageInfo5"
            Me.XrPageInfo5.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
            Me.XrPageInfo5.SizeF = New System.Drawing.SizeF(186.4583!, 23.0!)
            Me.XrPageInfo5.StylePriority.UseTextAlignment = False
            Me.XrPageInfo5.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
            '
            'XrPageInfo1
            '
            Me.XrPageInfo1.LocationFloat = New DevExpress.Utils.PointFloat(9.999974!, 23.00001!)
            Me.XrPageInfo1.Name = "XrPageInfo1"
            Me.XrPageInfo1.PageInfo = DevExpress.XtraPrinting.PageInfo.DateTime
            Me.XrPageInfo1.SizeF = New System.Drawing.SizeF(270.8334!, 23.0!)
            '
            'BottomMarginBand
            '
            Me.BottomMarginBand.Controls.AddRange(New DevExpress.XtraReports.UI.XRControl() {Me.xrlblReportQueryString, Me.XrLine2, Me.XrPageInfo2, Me.XrPageInfo1})
            Me.BottomMarginBand.Name = "BottomMarginBand"
            Me.BottomMarginBand.Padding = New DevExpress.XtraPrinting.PaddingInfo(0, 0, 0, 0, 100.0!)
            Me.BottomMarginBand.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
            '
            'xrlblReportQueryString
            '
            Me.xrlblReportQueryString.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.xrlblReportQueryString.LocationFloat = New DevExpress.Utils.PointFloat(9.999974!, 5.00001!)
            Me.xrlblReportQueryString.Name = "xrlblReportQueryString"
            Me.xrlblReportQueryString.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
            Me.xrlblReportQueryString.Scripts.OnBeforePrint = "xrLabel1_BeforePrint"
            Me.xrlblReportQueryString.SizeF = New System.Drawing.SizeF(690.0!, 18.0!)
            Me.xrlblReportQueryString.StylePriority.UseFont = False
            Me.xrlblReportQueryString.StylePriority.UseTextAlignment = False
            Me.xrlblReportQueryString.Text = "<Report Criteria>"
            Me.xrlblReportQueryString.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
            '
            'XrLine2
            '
            Me.XrLine2.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 3.00001!)
            Me.XrLine2.Name = "XrLine2"
            Me.XrLine2.SizeF = New System.Drawing.SizeF(700.0!, 2.0!)
            '
            'XrPageInfo2
            '
            Me.XrPageInfo2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.XrPageInfo2.Format = "Page: {0} of {1}"
            Me.XrPageInfo2.LocationFloat = New DevExpress.Utils.PointFloat(511.4583!, 23.00001!)
            Me.XrPageInfo2.Name = "XrPageInfo2"
            Me.XrPageInfo2.SizeF = New System.Drawing.SizeF(188.5417!, 23.0!)
            Me.XrPageInfo2.StylePriority.UseFont = False
            Me.XrPageInfo2.StylePriority.UseTextAlignment = False
            Me.XrPageInfo2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.BottomRight
            '
            'DetailBand1
            '
            Me.DetailBand1.HeightF = 20.0!
            Me.DetailBand1.Name = "DetailBand1"
            '
            'FormattingRule1
            '
            Me.FormattingRule1.Name = "FormattingRule1"
            '
            'XtraReportACT
            '
            Me.Bands.AddRange(New DevExpress.XtraReports.UI.Band() {Me.TopMarginBand, Me.BottomMarginBand, Me.DetailBand1})
            Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.FormattingRuleSheet.AddRange(New DevExpress.XtraReports.UI.FormattingRule() {Me.FormattingRule1})
            Me.Margins = New System.Drawing.Printing.Margins(75, 75, 153, 100)
            Me.ScriptLanguage = DevExpress.XtraReports.ScriptLanguage.VisualBasic
            Me.Version = "11.1"
            CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

        End Sub
    End Class
End Namespace
