Option Strict Off
Option Explicit On

Partial Public Class AutoRunParameters
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ParamertersDataTable
        Inherits Global.System.Data.TypedTableBase(Of ParamertersRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Private Sub InitClass()
            Me.columnreportXfile = New Global.System.Data.DataColumn("reportXfile", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnreportXfile)
            Me.columnusername = New Global.System.Data.DataColumn("username", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnusername)
            Me.columnpw = New Global.System.Data.DataColumn("pw", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpw)
            Me.columnAction = New Global.System.Data.DataColumn("action", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.columnAction.ExtendedProperties.Add("Generator_ColumnPropNameInRow", "Action")
            Me.columnAction.ExtendedProperties.Add("Generator_ColumnPropNameInTable", "ActionColumn")
            Me.columnAction.ExtendedProperties.Add("Generator_ColumnVarNameInTable", "columnAction")
            Me.columnAction.ExtendedProperties.Add("Generator_UserColumnName", "action")
            MyBase.Columns.Add(Me.columnAction)
            Me.columnconnect = New Global.System.Data.DataColumn("connect", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnconnect)
            Me.columnactionoutputtype = New Global.System.Data.DataColumn("actionoutputtype", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnactionoutputtype)
            Me.columnactionoutputfilename = New Global.System.Data.DataColumn("actionoutputfilename", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnactionoutputfilename)
            Me.columnactionprintername = New Global.System.Data.DataColumn("actionprintername", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnactionprintername)
            Me.columnEntityType = New Global.System.Data.DataColumn("EntityType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEntityType)
            Me.columnEntityID = New Global.System.Data.DataColumn("EntityID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEntityID)
            Me.columnworkgroupfolder = New Global.System.Data.DataColumn("workgroupfolder", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnworkgroupfolder)
            Me.columnPageRange = New Global.System.Data.DataColumn("PageRange", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPageRange)
            Me.columnpdfCompressed = New Global.System.Data.DataColumn("pdfCompressed", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfCompressed)
            Me.columnpdfConvertImagesToJpeg = New Global.System.Data.DataColumn("pdfConvertImagesToJpeg", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfConvertImagesToJpeg)
            Me.columnpdfDocumentOptions_Application = New Global.System.Data.DataColumn("pdfDocumentOptions_Application", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfDocumentOptions_Application)
            Me.columnpdfDocumentOptions_Author = New Global.System.Data.DataColumn("pdfDocumentOptions_Author", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfDocumentOptions_Author)
            Me.columnpdfDocumentOptions_Keywords = New Global.System.Data.DataColumn("pdfDocumentOptions_Keywords", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfDocumentOptions_Keywords)
            Me.columnpdfDocumentOptions_Subject = New Global.System.Data.DataColumn("pdfDocumentOptions_Subject", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfDocumentOptions_Subject)
            Me.columnpdfDocumentOptions_Title = New Global.System.Data.DataColumn("pdfDocumentOptions_Title", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfDocumentOptions_Title)
            Me.columnpdfExportMode = New Global.System.Data.DataColumn("pdfExportMode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfExportMode)
            Me.columnpdfImageQuality = New Global.System.Data.DataColumn("pdfImageQuality", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfImageQuality)
            Me.columnpdfNeverEmbeddedFonts = New Global.System.Data.DataColumn("pdfNeverEmbeddedFonts", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfNeverEmbeddedFonts)
            Me.columnpdfPermissionOptions_ChangingPermissions = New Global.System.Data.DataColumn("pdfPermissionOptions_ChangingPermissions", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfPermissionOptions_ChangingPermissions)
            Me.columnpdfPermissionOptions_EnableCoping = New Global.System.Data.DataColumn("pdfPermissionOptions_EnableCoping", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfPermissionOptions_EnableCoping)
            Me.columnpdfPermissionOptions_EnableTextAccess = New Global.System.Data.DataColumn("pdfPermissionOptions_EnableTextAccess", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfPermissionOptions_EnableTextAccess)
            Me.columnpdfPermissionOptions_PrintingPermissions = New Global.System.Data.DataColumn("pdfPermissionOptions_PrintingPermissions", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfPermissionOptions_PrintingPermissions)
            Me.columnpdfPasswordSecurityOptions_OpenPassword = New Global.System.Data.DataColumn("pdfPasswordSecurityOptions_OpenPassword", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfPasswordSecurityOptions_OpenPassword)
            Me.columnpdfPasswordSecurityOptions_PermissionsPassword = New Global.System.Data.DataColumn("pdfPasswordSecurityOptions_PermissionsPassword", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpdfPasswordSecurityOptions_PermissionsPassword)
            Me.columnCSVEncoding = New Global.System.Data.DataColumn("CSVEncoding", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCSVEncoding)
            Me.columnCSVTextExportMode = New Global.System.Data.DataColumn("CSVTextExportMode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCSVTextExportMode)
            Me.columnCSVTextSeparator = New Global.System.Data.DataColumn("CSVTextSeparator", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCSVTextSeparator)
            Me.columnCSVQuoteStringsWithSeparators = New Global.System.Data.DataColumn("CSVQuoteStringsWithSeparators", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCSVQuoteStringsWithSeparators)
            Me.columnIMGExportMode = New Global.System.Data.DataColumn("IMGExportMode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMGExportMode)
            Me.columnIMGFormat = New Global.System.Data.DataColumn("IMGFormat", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMGFormat)
            Me.columnIMGResolution = New Global.System.Data.DataColumn("IMGResolution", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMGResolution)
            Me.columnHTMLCharacterSet = New Global.System.Data.DataColumn("HTMLCharacterSet", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHTMLCharacterSet)
            Me.columnHTMLEmbedImagesInHTML = New Global.System.Data.DataColumn("HTMLEmbedImagesInHTML", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHTMLEmbedImagesInHTML)
            Me.columnHTMLExportMode = New Global.System.Data.DataColumn("HTMLExportMode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHTMLExportMode)
            Me.columnHTMLRemoveSecondarySymbols = New Global.System.Data.DataColumn("HTMLRemoveSecondarySymbols", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHTMLRemoveSecondarySymbols)
            Me.columnHTMLTitle = New Global.System.Data.DataColumn("HTMLTitle", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHTMLTitle)
            Me.columnRTFExportMode = New Global.System.Data.DataColumn("RTFExportMode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRTFExportMode)
            Me.columnRTFExportWatermarks = New Global.System.Data.DataColumn("RTFExportWatermarks", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRTFExportWatermarks)
            Me.columnTXTEncoding = New Global.System.Data.DataColumn("TXTEncoding", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTXTEncoding)
            Me.columnTXTQuoteStringsWithSeparators = New Global.System.Data.DataColumn("TXTQuoteStringsWithSeparators", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTXTQuoteStringsWithSeparators)
            Me.columnTXTTextSeparator = New Global.System.Data.DataColumn("TXTTextSeparator", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTXTTextSeparator)
            Me.columnTXTTextExportMode = New Global.System.Data.DataColumn("TXTTextExportMode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTXTTextExportMode)
            Me.columnXLSExportHyperlinks = New Global.System.Data.DataColumn("XLSExportHyperlinks", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnXLSExportHyperlinks)
            Me.columnXLSExportMode = New Global.System.Data.DataColumn("XLSExportMode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnXLSExportMode)
            Me.columnXLSSheetName = New Global.System.Data.DataColumn("XLSSheetName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnXLSSheetName)
            Me.columnXLSShowGridLines = New Global.System.Data.DataColumn("XLSShowGridLines", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnXLSShowGridLines)
            Me.columnXLSTextExportMode = New Global.System.Data.DataColumn("XLSTextExportMode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnXLSTextExportMode)
            Me.columnXMLIncludeSchema = New Global.System.Data.DataColumn("XMLIncludeSchema", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnXMLIncludeSchema)
            Me.columnFTPCopy = New Global.System.Data.DataColumn("FTPCopy", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFTPCopy)
            Me.columnFTPServer = New Global.System.Data.DataColumn("FTPServer", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFTPServer)
            Me.columnFTPUserName = New Global.System.Data.DataColumn("FTPUserName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFTPUserName)
            Me.columnFTPPassword = New Global.System.Data.DataColumn("FTPPassword", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFTPPassword)
            Me.columnEMAILEmail = New Global.System.Data.DataColumn("EMAILEmail", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEMAILEmail)
            Me.columnEMAILOption = New Global.System.Data.DataColumn("EMAILOption", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEMAILOption)
            Me.columnEMAILTo = New Global.System.Data.DataColumn("EMAILTo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEMAILTo)
            Me.columnEMAILCc = New Global.System.Data.DataColumn("EMAILCc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEMAILCc)
            Me.columnEMAILBcc = New Global.System.Data.DataColumn("EMAILBcc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEMAILBcc)
            Me.columnEMAILAttachmentName = New Global.System.Data.DataColumn("EMAILAttachmentName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEMAILAttachmentName)
            Me.columnEMAILSubject = New Global.System.Data.DataColumn("EMAILSubject", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEMAILSubject)
            Me.columnEmailBodyHTML = New Global.System.Data.DataColumn("EMAILBodyHTML", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.columnEmailBodyHTML.ExtendedProperties.Add("Generator_ColumnPropNameInRow", "EmailBodyHTML")
            Me.columnEmailBodyHTML.ExtendedProperties.Add("Generator_ColumnPropNameInTable", "EmailBodyHTMLColumn")
            Me.columnEmailBodyHTML.ExtendedProperties.Add("Generator_ColumnVarNameInTable", "columnEmailBodyHTML")
            Me.columnEmailBodyHTML.ExtendedProperties.Add("Generator_UserColumnName", "EMAILBodyHTML")
            MyBase.Columns.Add(Me.columnEmailBodyHTML)
            Me.columnEMAILBodyText = New Global.System.Data.DataColumn("EMAILBodyText", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEMAILBodyText)
            Me.columnSQLRunCriteriaAppend = New Global.System.Data.DataColumn("SQLRunCriteriaAppend", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSQLRunCriteriaAppend)
            Me.columnSQLRunCriteriaEditable = New Global.System.Data.DataColumn("SQLRunCriteriaEditable", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSQLRunCriteriaEditable)
            Me.columnActivityCreate = New Global.System.Data.DataColumn("ActivityCreate", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnActivityCreate)
            Me.columnActivityType = New Global.System.Data.DataColumn("ActivityType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnActivityType)
            Me.columnActivityPriority = New Global.System.Data.DataColumn("ActivityPriority", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnActivityPriority)
            Me.columnActivityScheduledFor = New Global.System.Data.DataColumn("ActivityScheduledFor", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnActivityScheduledFor)
            Me.columnActivityRegarding = New Global.System.Data.DataColumn("ActivityRegarding", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnActivityRegarding)
            Me.columnreportXfile.DefaultValue = CType("",String)
            Me.columnusername.DefaultValue = CType("",String)
            Me.columnpw.DefaultValue = CType("",String)
            Me.columnAction.DefaultValue = CType(1, Integer)
            Me.columnconnect.DefaultValue = CType("",String)
            Me.columnactionoutputtype.DefaultValue = CType(1, Integer)
            Me.columnactionoutputfilename.DefaultValue = CType("",String)
            Me.columnEntityType.DefaultValue = CType("",String)
            Me.columnworkgroupfolder.DefaultValue = CType("",String)
            Me.columnPageRange.DefaultValue = CType("",String)
            Me.columnpdfCompressed.DefaultValue = CType(true,Boolean)
            Me.columnpdfConvertImagesToJpeg.DefaultValue = CType(true,Boolean)
            Me.columnpdfDocumentOptions_Application.DefaultValue = CType("",String)
            Me.columnpdfDocumentOptions_Author.DefaultValue = CType("",String)
            Me.columnpdfDocumentOptions_Keywords.DefaultValue = CType("",String)
            Me.columnpdfDocumentOptions_Subject.DefaultValue = CType("",String)
            Me.columnpdfDocumentOptions_Title.DefaultValue = CType("",String)
            Me.columnpdfExportMode.DefaultValue = CType(0, Integer)
            Me.columnpdfImageQuality.DefaultValue = CType(0, Integer)
            Me.columnpdfNeverEmbeddedFonts.DefaultValue = CType("",String)
            Me.columnpdfPermissionOptions_ChangingPermissions.DefaultValue = CType(0, Integer)
            Me.columnpdfPermissionOptions_EnableCoping.DefaultValue = CType(false,Boolean)
            Me.columnpdfPermissionOptions_EnableTextAccess.DefaultValue = CType(false,Boolean)
            Me.columnpdfPermissionOptions_PrintingPermissions.DefaultValue = CType(0, Integer)
            Me.columnpdfPasswordSecurityOptions_OpenPassword.DefaultValue = CType("",String)
            Me.columnpdfPasswordSecurityOptions_PermissionsPassword.DefaultValue = CType("",String)
            Me.columnCSVEncoding.DefaultValue = CType("",String)
            Me.columnCSVTextExportMode.DefaultValue = CType(0, Integer)
            Me.columnCSVTextSeparator.DefaultValue = CType(",",String)
            Me.columnCSVQuoteStringsWithSeparators.DefaultValue = CType(false,Boolean)
            Me.columnIMGExportMode.DefaultValue = CType(0, Integer)
            Me.columnIMGFormat.DefaultValue = CType(0, Integer)
            Me.columnIMGResolution.DefaultValue = CType(0, Integer)
            Me.columnHTMLCharacterSet.DefaultValue = CType("",String)
            Me.columnHTMLEmbedImagesInHTML.DefaultValue = CType(false,Boolean)
            Me.columnHTMLExportMode.DefaultValue = CType(0, Integer)
            Me.columnHTMLRemoveSecondarySymbols.DefaultValue = CType(false,Boolean)
            Me.columnHTMLTitle.DefaultValue = CType("",String)
            Me.columnRTFExportMode.DefaultValue = CType(0, Integer)
            Me.columnRTFExportWatermarks.DefaultValue = CType(true,Boolean)
            Me.columnTXTEncoding.DefaultValue = CType("",String)
            Me.columnTXTQuoteStringsWithSeparators.DefaultValue = CType(true,Boolean)
            Me.columnTXTTextSeparator.DefaultValue = CType(",",String)
            Me.columnTXTTextExportMode.DefaultValue = CType(0, Integer)
            Me.columnXLSExportHyperlinks.DefaultValue = CType(true,Boolean)
            Me.columnXLSExportMode.DefaultValue = CType(0, Integer)
            Me.columnXLSSheetName.DefaultValue = CType("",String)
            Me.columnXLSShowGridLines.DefaultValue = CType(false,Boolean)
            Me.columnXLSTextExportMode.DefaultValue = CType(0, Integer)
            Me.columnXMLIncludeSchema.DefaultValue = CType(false,Boolean)
            Me.columnFTPCopy.DefaultValue = CType(false,Boolean)
            Me.columnFTPServer.DefaultValue = CType("",String)
            Me.columnFTPUserName.DefaultValue = CType("",String)
            Me.columnFTPPassword.DefaultValue = CType("",String)
            Me.columnEMAILEmail.DefaultValue = CType(false,Boolean)
            Me.columnEMAILOption.DefaultValue = CType(0, Integer)
            Me.columnEMAILTo.DefaultValue = CType(" ",String)
            Me.columnEMAILCc.DefaultValue = CType("",String)
            Me.columnEMAILBcc.DefaultValue = CType("",String)
            Me.columnEMAILAttachmentName.DefaultValue = CType("",String)
            Me.columnEMAILSubject.DefaultValue = CType("",String)
            Me.columnEmailBodyHTML.DefaultValue = CType("",String)
            Me.columnEMAILBodyText.DefaultValue = CType("",String)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function NewParamertersRow() As ParamertersRow
            Return CType(Me.NewRow,ParamertersRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ParamertersRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ParamertersRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ParamertersRowChangedEvent) Is Nothing) Then
                RaiseEvent ParamertersRowChanged(Me, New ParamertersRowChangeEvent(CType(e.Row,ParamertersRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ParamertersRowChangingEvent) Is Nothing) Then
                RaiseEvent ParamertersRowChanging(Me, New ParamertersRowChangeEvent(CType(e.Row,ParamertersRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ParamertersRowDeletedEvent) Is Nothing) Then
                RaiseEvent ParamertersRowDeleted(Me, New ParamertersRowChangeEvent(CType(e.Row,ParamertersRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ParamertersRowDeletingEvent) Is Nothing) Then
                RaiseEvent ParamertersRowDeleting(Me, New ParamertersRowChangeEvent(CType(e.Row,ParamertersRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub RemoveParamertersRow(ByVal row As ParamertersRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As AutoRunParameters = New AutoRunParameters()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "ParamertersDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ParamertersRow
        Inherits Global.System.Data.DataRow
        
        Private tableParamerters As ParamertersDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableParamerters = CType(Me.Table,ParamertersDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property reportXfile() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.reportXfileColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'reportXfile' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.reportXfileColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property username() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.usernameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'username' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.usernameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property pw() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.pwColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pw' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pwColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property Action() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.ActionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'action' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.ActionColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
