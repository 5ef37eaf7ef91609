Namespace Gallanex.ReportDesigner
Partial Public Class XtraReportACT
    Inherits DevExpress.XtraReports.UI.XtraReport

    'XtraReport overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso (components IsNot Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the XtraReport Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the XtraReport Designer
    'It can be modified using the XtraReport Designer.  
    'Do not modify it using the code editor.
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
        Me.TopMarginBand.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
        '
        'xrlblReportName
        '
        Me.xrlblReportName.Borders = CType(((DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top) _
                    Or DevExpress.XtraPrinting.BorderSide.Right), DevExpress.XtraPrinting.BorderSide)
        Me.xrlblReportName.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.xrlblReportName.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 68.24998!)
        Me.xrlblReportName.Name = "xrlblReportName"
        Me.xrlblReportName.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0, 100.0!)
        Me.xrlblReportName.Scripts.OnBeforePrint = "xrLabel1_BeforePrint"
        Me.xrlblReportName.SizeF = New System.Drawing.SizeF(474.5417!, 39.12494!)
        Me.xrlblReportName.StylePriority.UseBorders = False
        Me.xrlblReportName.StylePriority.UseFont = False
        Me.xrlblReportName.StylePriority.UseTextAlignment = False
        Me.xrlblReportName.Text = """Report Name"""
        Me.xrlblReportName.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopLeft
        '
        'XrLine1
        '
        Me.XrLine1.LocationFloat = New DevExpress.Utils.PointFloat(0.0!, 148.75!)
        Me.XrLine1.Name = "XrLine1"
        Me.XrLine1.SizeF = New System.Drawing.SizeF(700.0!, 3.624985!)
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
        Me.xrlblMyRecordAddress.LocationFloat = New DevExpress.Utils.PointFloat(489.9998!, 86.24995!)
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
        Me.XrPageInfo5.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopCenter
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
        Me.BottomMarginBand.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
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
        Me.XrPageInfo2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.TopRight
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
    Friend WithEvents TopMarginBand As DevExpress.XtraReports.UI.TopMarginBand
    Friend WithEvents BottomMarginBand As DevExpress.XtraReports.UI.BottomMarginBand
    Friend WithEvents XrPageInfo1 As DevExpress.XtraReports.UI.XRPageInfo
    Friend WithEvents XrPageInfo2 As DevExpress.XtraReports.UI.XRPageInfo
    Friend WithEvents DetailBand1 As DevExpress.XtraReports.UI.DetailBand
    Private WithEvents xrlblReportName As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLine1 As DevExpress.XtraReports.UI.XRLine
    Friend WithEvents XrLine2 As DevExpress.XtraReports.UI.XRLine
    Private WithEvents xrlblMyRecordAddress As DevExpress.XtraReports.UI.XRLabel
    Private WithEvents xrlblMyRecordCompany As DevExpress.XtraReports.UI.XRLabel
    Private WithEvents xrlblMyRecordCityStateZip As DevExpress.XtraReports.UI.XRLabel
    Private WithEvents xrlblMyRecordPhone As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrPageInfo3 As DevExpress.XtraReports.UI.XRPageInfo
    Friend WithEvents XrPageInfo5 As DevExpress.XtraReports.UI.XRPageInfo
    Friend WithEvents FormattingRule1 As DevExpress.XtraReports.UI.FormattingRule
    Private WithEvents xrlblReportQueryString As DevExpress.XtraReports.UI.XRLabel
End Class
End Namespace
