Option Strict Off
Option Explicit On

Partial Public Class AutoRunParameters
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ParamertersRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property connect() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.connectColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'connect' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.connectColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property actionoutputtype() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.actionoutputtypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'actionoutputtype' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.actionoutputtypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property actionoutputfilename() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.actionoutputfilenameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'actionoutputfilename' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.actionoutputfilenameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property actionprintername() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.actionprinternameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'actionprintername' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.actionprinternameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property EntityType() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.EntityTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EntityType' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EntityTypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property EntityID() As Global.System.Guid
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.EntityIDColumn),Global.System.Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EntityID' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EntityIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property workgroupfolder() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.workgroupfolderColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'workgroupfolder' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.workgroupfolderColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property PageRange() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.PageRangeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PageRange' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.PageRangeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property pdfCompressed() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.pdfCompressedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfCompressed' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfCompressedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property pdfConvertImagesToJpeg() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.pdfConvertImagesToJpegColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfConvertImagesToJpeg' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfConvertImagesToJpegColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property pdfDocumentOptions_Application() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.pdfDocumentOptions_ApplicationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfDocumentOptions_Application' in table 'Paramerters' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfDocumentOptions_ApplicationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property pdfDocumentOptions_Author() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.pdfDocumentOptions_AuthorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfDocumentOptions_Author' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfDocumentOptions_AuthorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property pdfDocumentOptions_Keywords() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.pdfDocumentOptions_KeywordsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfDocumentOptions_Keywords' in table 'Paramerters' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfDocumentOptions_KeywordsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property pdfDocumentOptions_Subject() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.pdfDocumentOptions_SubjectColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfDocumentOptions_Subject' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfDocumentOptions_SubjectColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property pdfDocumentOptions_Title() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.pdfDocumentOptions_TitleColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfDocumentOptions_Title' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfDocumentOptions_TitleColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property pdfExportMode() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.pdfExportModeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfExportMode' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfExportModeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property pdfImageQuality() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.pdfImageQualityColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfImageQuality' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfImageQualityColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property pdfNeverEmbeddedFonts() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.pdfNeverEmbeddedFontsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfNeverEmbeddedFonts' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfNeverEmbeddedFontsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property pdfPermissionOptions_ChangingPermissions() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.pdfPermissionOptions_ChangingPermissionsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfPermissionOptions_ChangingPermissions' in table 'Paramerters'"& _ 
                            " is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfPermissionOptions_ChangingPermissionsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property pdfPermissionOptions_EnableCoping() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.pdfPermissionOptions_EnableCopingColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfPermissionOptions_EnableCoping' in table 'Paramerters' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfPermissionOptions_EnableCopingColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property pdfPermissionOptions_EnableTextAccess() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.pdfPermissionOptions_EnableTextAccessColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfPermissionOptions_EnableTextAccess' in table 'Paramerters' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfPermissionOptions_EnableTextAccessColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property pdfPermissionOptions_PrintingPermissions() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.pdfPermissionOptions_PrintingPermissionsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfPermissionOptions_PrintingPermissions' in table 'Paramerters'"& _ 
                            " is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfPermissionOptions_PrintingPermissionsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property pdfPasswordSecurityOptions_OpenPassword() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.pdfPasswordSecurityOptions_OpenPasswordColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfPasswordSecurityOptions_OpenPassword' in table 'Paramerters' i"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfPasswordSecurityOptions_OpenPasswordColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property pdfPasswordSecurityOptions_PermissionsPassword() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.pdfPasswordSecurityOptions_PermissionsPasswordColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pdfPasswordSecurityOptions_PermissionsPassword' in table 'Paramerte"& _ 
                            "rs' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.pdfPasswordSecurityOptions_PermissionsPasswordColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CSVEncoding() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.CSVEncodingColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CSVEncoding' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.CSVEncodingColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CSVTextExportMode() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.CSVTextExportModeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CSVTextExportMode' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.CSVTextExportModeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CSVTextSeparator() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.CSVTextSeparatorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CSVTextSeparator' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.CSVTextSeparatorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property CSVQuoteStringsWithSeparators() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.CSVQuoteStringsWithSeparatorsColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CSVQuoteStringsWithSeparators' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.CSVQuoteStringsWithSeparatorsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IMGExportMode() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.IMGExportModeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMGExportMode' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.IMGExportModeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IMGFormat() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.IMGFormatColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMGFormat' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.IMGFormatColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property IMGResolution() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.IMGResolutionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMGResolution' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.IMGResolutionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property HTMLCharacterSet() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.HTMLCharacterSetColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HTMLCharacterSet' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.HTMLCharacterSetColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property HTMLEmbedImagesInHTML() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.HTMLEmbedImagesInHTMLColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HTMLEmbedImagesInHTML' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.HTMLEmbedImagesInHTMLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property HTMLExportMode() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.HTMLExportModeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HTMLExportMode' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.HTMLExportModeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property HTMLRemoveSecondarySymbols() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.HTMLRemoveSecondarySymbolsColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HTMLRemoveSecondarySymbols' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.HTMLRemoveSecondarySymbolsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property HTMLTitle() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.HTMLTitleColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HTMLTitle' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.HTMLTitleColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
