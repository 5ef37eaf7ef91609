Partial Class AutoRunParameters
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ParamertersDataTable
        Inherits Global.System.Data.TypedTableBase(Of ParamertersRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property HTMLTitleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHTMLTitle
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property RTFExportModeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRTFExportMode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property RTFExportWatermarksColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRTFExportWatermarks
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TXTEncodingColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTXTEncoding
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TXTQuoteStringsWithSeparatorsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTXTQuoteStringsWithSeparators
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TXTTextSeparatorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTXTTextSeparator
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property TXTTextExportModeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTXTTextExportMode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property XLSExportHyperlinksColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnXLSExportHyperlinks
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property XLSExportModeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnXLSExportMode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property XLSSheetNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnXLSSheetName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property XLSShowGridLinesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnXLSShowGridLines
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property XLSTextExportModeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnXLSTextExportMode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property XMLIncludeSchemaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnXMLIncludeSchema
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property FTPCopyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFTPCopy
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property FTPServerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFTPServer
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property FTPUserNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFTPUserName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property FTPPasswordColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFTPPassword
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property EMAILEmailColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEMAILEmail
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property EMAILOptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEMAILOption
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property EMAILToColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEMAILTo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property EMAILCcColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEMAILCc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property EMAILBccColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEMAILBcc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property EMAILAttachmentNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEMAILAttachmentName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property EMAILSubjectColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEMAILSubject
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property EmailBodyHTMLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmailBodyHTML
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property EMAILBodyTextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEMAILBodyText
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SQLRunCriteriaAppendColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSQLRunCriteriaAppend
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property SQLRunCriteriaEditableColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSQLRunCriteriaEditable
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ActivityCreateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnActivityCreate
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ActivityTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnActivityType
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ActivityPriorityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnActivityPriority
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ActivityScheduledForColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnActivityScheduledFor
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public ReadOnly Property ActivityRegardingColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnActivityRegarding
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As ParamertersRow
            Get
                Return CType(Me.Rows(index),ParamertersRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddParamertersRow(ByVal row As ParamertersRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddParamertersRow( _
                    ByVal reportXfile As String,  _
                    ByVal username As String,  _
                    ByVal pw As String,  _
                    ByVal Action As Integer,  _
                    ByVal connect As String,  _
                    ByVal actionoutputtype As Integer,  _
                    ByVal actionoutputfilename As String,  _
                    ByVal actionprintername As String,  _
                    ByVal EntityType As String,  _
                    ByVal EntityID As Global.System.Guid,  _
                    ByVal workgroupfolder As String,  _
                    ByVal PageRange As String,  _
                    ByVal pdfCompressed As Boolean,  _
                    ByVal pdfConvertImagesToJpeg As Boolean,  _
                    ByVal pdfDocumentOptions_Application As String,  _
                    ByVal pdfDocumentOptions_Author As String,  _
                    ByVal pdfDocumentOptions_Keywords As String,  _
                    ByVal pdfDocumentOptions_Subject As String,  _
                    ByVal pdfDocumentOptions_Title As String,  _
                    ByVal pdfExportMode As Integer,  _
                    ByVal pdfImageQuality As Integer,  _
                    ByVal pdfNeverEmbeddedFonts As String,  _
                    ByVal pdfPermissionOptions_ChangingPermissions As Integer,  _
                    ByVal pdfPermissionOptions_EnableCoping As Boolean,  _
                    ByVal pdfPermissionOptions_EnableTextAccess As Boolean,  _
                    ByVal pdfPermissionOptions_PrintingPermissions As Integer,  _
                    ByVal pdfPasswordSecurityOptions_OpenPassword As String,  _
                    ByVal pdfPasswordSecurityOptions_PermissionsPassword As String,  _
                    ByVal CSVEncoding As String,  _
                    ByVal CSVTextExportMode As Integer,  _
                    ByVal CSVTextSeparator As String,  _
                    ByVal CSVQuoteStringsWithSeparators As Boolean,  _
                    ByVal IMGExportMode As Integer,  _
                    ByVal IMGFormat As Integer,  _
                    ByVal IMGResolution As Integer,  _
                    ByVal HTMLCharacterSet As String,  _
                    ByVal HTMLEmbedImagesInHTML As Boolean,  _
                    ByVal HTMLExportMode As Integer,  _
                    ByVal HTMLRemoveSecondarySymbols As Boolean,  _
                    ByVal HTMLTitle As String,  _
                    ByVal RTFExportMode As Integer,  _
                    ByVal RTFExportWatermarks As Boolean,  _
                    ByVal TXTEncoding As String,  _
                    ByVal TXTQuoteStringsWithSeparators As Boolean,  _
                    ByVal TXTTextSeparator As String,  _
                    ByVal TXTTextExportMode As Integer,  _
                    ByVal XLSExportHyperlinks As Boolean,  _
                    ByVal XLSExportMode As Integer,  _
                    ByVal XLSSheetName As String,  _
                    ByVal XLSShowGridLines As Boolean,  _
                    ByVal XLSTextExportMode As Integer,  _
                    ByVal XMLIncludeSchema As Boolean,  _
                    ByVal FTPCopy As Boolean,  _
                    ByVal FTPServer As String,  _
                    ByVal FTPUserName As String,  _
                    ByVal FTPPassword As String,  _
                    ByVal EMAILEmail As Boolean,  _
                    ByVal EMAILOption As Integer,  _
                    ByVal EMAILTo As String,  _
                    ByVal EMAILCc As String,  _
                    ByVal EMAILBcc As String,  _
                    ByVal EMAILAttachmentName As String,  _
                    ByVal EMAILSubject As String,  _
                    ByVal EmailBodyHTML As String,  _
                    ByVal EMAILBodyText As String,  _
                    ByVal SQLRunCriteriaAppend As String,  _
                    ByVal SQLRunCriteriaEditable As String,  _
                    ByVal ActivityCreate As String,  _
                    ByVal ActivityType As String,  _
                    ByVal ActivityPriority As String,  _
                    ByVal ActivityScheduledFor As String,  _
                    ByVal ActivityRegarding As String) As ParamertersRow
            Dim rowParamertersRow As ParamertersRow = CType(Me.NewRow,ParamertersRow)
            Dim columnValuesArray() As Object = New Object() {reportXfile, username, pw, Action, connect, actionoutputtype, actionoutputfilename, actionprintername, EntityType, EntityID, workgroupfolder, PageRange, pdfCompressed, pdfConvertImagesToJpeg, pdfDocumentOptions_Application, pdfDocumentOptions_Author, pdfDocumentOptions_Keywords, pdfDocumentOptions_Subject, pdfDocumentOptions_Title, pdfExportMode, pdfImageQuality, pdfNeverEmbeddedFonts, pdfPermissionOptions_ChangingPermissions, pdfPermissionOptions_EnableCoping, pdfPermissionOptions_EnableTextAccess, pdfPermissionOptions_PrintingPermissions, pdfPasswordSecurityOptions_OpenPassword, pdfPasswordSecurityOptions_PermissionsPassword, CSVEncoding, CSVTextExportMode, CSVTextSeparator, CSVQuoteStringsWithSeparators, IMGExportMode, IMGFormat, IMGResolution, HTMLCharacterSet, HTMLEmbedImagesInHTML, HTMLExportMode, HTMLRemoveSecondarySymbols, HTMLTitle, RTFExportMode, RTFExportWatermarks, TXTEncoding, TXTQuoteStringsWithSeparators, TXTTextSeparator, TXTTextExportMode, XLSExportHyperlinks, XLSExportMode, XLSSheetName, XLSShowGridLines, XLSTextExportMode, XMLIncludeSchema, FTPCopy, FTPServer, FTPUserName, FTPPassword, EMAILEmail, EMAILOption, EMAILTo, EMAILCc, EMAILBcc, EMAILAttachmentName, EMAILSubject, EmailBodyHTML, EMAILBodyText, SQLRunCriteriaAppend, SQLRunCriteriaEditable, ActivityCreate, ActivityType, ActivityPriority, ActivityScheduledFor, ActivityRegarding}
            rowParamertersRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowParamertersRow)
            Return rowParamertersRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ParamertersDataTable = CType(MyBase.Clone,ParamertersDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ParamertersDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnreportXfile = MyBase.Columns("reportXfile")
            Me.columnusername = MyBase.Columns("username")
            Me.columnpw = MyBase.Columns("pw")
            Me.columnAction = MyBase.Columns("action")
            Me.columnconnect = MyBase.Columns("connect")
            Me.columnactionoutputtype = MyBase.Columns("actionoutputtype")
            Me.columnactionoutputfilename = MyBase.Columns("actionoutputfilename")
            Me.columnactionprintername = MyBase.Columns("actionprintername")
            Me.columnEntityType = MyBase.Columns("EntityType")
            Me.columnEntityID = MyBase.Columns("EntityID")
            Me.columnworkgroupfolder = MyBase.Columns("workgroupfolder")
            Me.columnPageRange = MyBase.Columns("PageRange")
            Me.columnpdfCompressed = MyBase.Columns("pdfCompressed")
            Me.columnpdfConvertImagesToJpeg = MyBase.Columns("pdfConvertImagesToJpeg")
            Me.columnpdfDocumentOptions_Application = MyBase.Columns("pdfDocumentOptions_Application")
            Me.columnpdfDocumentOptions_Author = MyBase.Columns("pdfDocumentOptions_Author")
            Me.columnpdfDocumentOptions_Keywords = MyBase.Columns("pdfDocumentOptions_Keywords")
            Me.columnpdfDocumentOptions_Subject = MyBase.Columns("pdfDocumentOptions_Subject")
            Me.columnpdfDocumentOptions_Title = MyBase.Columns("pdfDocumentOptions_Title")
            Me.columnpdfExportMode = MyBase.Columns("pdfExportMode")
            Me.columnpdfImageQuality = MyBase.Columns("pdfImageQuality")
            Me.columnpdfNeverEmbeddedFonts = MyBase.Columns("pdfNeverEmbeddedFonts")
            Me.columnpdfPermissionOptions_ChangingPermissions = MyBase.Columns("pdfPermissionOptions_ChangingPermissions")
            Me.columnpdfPermissionOptions_EnableCoping = MyBase.Columns("pdfPermissionOptions_EnableCoping")
            Me.columnpdfPermissionOptions_EnableTextAccess = MyBase.Columns("pdfPermissionOptions_EnableTextAccess")
            Me.columnpdfPermissionOptions_PrintingPermissions = MyBase.Columns("pdfPermissionOptions_PrintingPermissions")
            Me.columnpdfPasswordSecurityOptions_OpenPassword = MyBase.Columns("pdfPasswordSecurityOptions_OpenPassword")
            Me.columnpdfPasswordSecurityOptions_PermissionsPassword = MyBase.Columns("pdfPasswordSecurityOptions_PermissionsPassword")
            Me.columnCSVEncoding = MyBase.Columns("CSVEncoding")
            Me.columnCSVTextExportMode = MyBase.Columns("CSVTextExportMode")
            Me.columnCSVTextSeparator = MyBase.Columns("CSVTextSeparator")
            Me.columnCSVQuoteStringsWithSeparators = MyBase.Columns("CSVQuoteStringsWithSeparators")
            Me.columnIMGExportMode = MyBase.Columns("IMGExportMode")
            Me.columnIMGFormat = MyBase.Columns("IMGFormat")
            Me.columnIMGResolution = MyBase.Columns("IMGResolution")
            Me.columnHTMLCharacterSet = MyBase.Columns("HTMLCharacterSet")
            Me.columnHTMLEmbedImagesInHTML = MyBase.Columns("HTMLEmbedImagesInHTML")
            Me.columnHTMLExportMode = MyBase.Columns("HTMLExportMode")
            Me.columnHTMLRemoveSecondarySymbols = MyBase.Columns("HTMLRemoveSecondarySymbols")
            Me.columnHTMLTitle = MyBase.Columns("HTMLTitle")
            Me.columnRTFExportMode = MyBase.Columns("RTFExportMode")
            Me.columnRTFExportWatermarks = MyBase.Columns("RTFExportWatermarks")
            Me.columnTXTEncoding = MyBase.Columns("TXTEncoding")
            Me.columnTXTQuoteStringsWithSeparators = MyBase.Columns("TXTQuoteStringsWithSeparators")
            Me.columnTXTTextSeparator = MyBase.Columns("TXTTextSeparator")
            Me.columnTXTTextExportMode = MyBase.Columns("TXTTextExportMode")
            Me.columnXLSExportHyperlinks = MyBase.Columns("XLSExportHyperlinks")
            Me.columnXLSExportMode = MyBase.Columns("XLSExportMode")
            Me.columnXLSSheetName = MyBase.Columns("XLSSheetName")
            Me.columnXLSShowGridLines = MyBase.Columns("XLSShowGridLines")
            Me.columnXLSTextExportMode = MyBase.Columns("XLSTextExportMode")
            Me.columnXMLIncludeSchema = MyBase.Columns("XMLIncludeSchema")
            Me.columnFTPCopy = MyBase.Columns("FTPCopy")
            Me.columnFTPServer = MyBase.Columns("FTPServer")
            Me.columnFTPUserName = MyBase.Columns("FTPUserName")
            Me.columnFTPPassword = MyBase.Columns("FTPPassword")
            Me.columnEMAILEmail = MyBase.Columns("EMAILEmail")
            Me.columnEMAILOption = MyBase.Columns("EMAILOption")
            Me.columnEMAILTo = MyBase.Columns("EMAILTo")
            Me.columnEMAILCc = MyBase.Columns("EMAILCc")
            Me.columnEMAILBcc = MyBase.Columns("EMAILBcc")
            Me.columnEMAILAttachmentName = MyBase.Columns("EMAILAttachmentName")
            Me.columnEMAILSubject = MyBase.Columns("EMAILSubject")
            Me.columnEmailBodyHTML = MyBase.Columns("EMAILBodyHTML")
            Me.columnEMAILBodyText = MyBase.Columns("EMAILBodyText")
            Me.columnSQLRunCriteriaAppend = MyBase.Columns("SQLRunCriteriaAppend")
            Me.columnSQLRunCriteriaEditable = MyBase.Columns("SQLRunCriteriaEditable")
            Me.columnActivityCreate = MyBase.Columns("ActivityCreate")
            Me.columnActivityType = MyBase.Columns("ActivityType")
            Me.columnActivityPriority = MyBase.Columns("ActivityPriority")
            Me.columnActivityScheduledFor = MyBase.Columns("ActivityScheduledFor")
            Me.columnActivityRegarding = MyBase.Columns("ActivityRegarding")
        End Sub
        
    End Class
    
End Class
