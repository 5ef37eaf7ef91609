Partial Public Class AutoRunParameters
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ParamertersRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property RTFExportMode() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.RTFExportModeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RTFExportMode' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.RTFExportModeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property RTFExportWatermarks() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.RTFExportWatermarksColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RTFExportWatermarks' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.RTFExportWatermarksColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TXTEncoding() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.TXTEncodingColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TXTEncoding' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.TXTEncodingColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TXTQuoteStringsWithSeparators() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.TXTQuoteStringsWithSeparatorsColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TXTQuoteStringsWithSeparators' in table 'Paramerters' is" & _ 
                            " DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.TXTQuoteStringsWithSeparatorsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TXTTextSeparator() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.TXTTextSeparatorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TXTTextSeparator' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.TXTTextSeparatorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property TXTTextExportMode() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.TXTTextExportModeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TXTTextExportMode' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.TXTTextExportModeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property XLSExportHyperlinks() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.XLSExportHyperlinksColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'XLSExportHyperlinks' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.XLSExportHyperlinksColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property XLSExportMode() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.XLSExportModeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'XLSExportMode' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.XLSExportModeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property XLSSheetName() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.XLSSheetNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'XLSSheetName' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.XLSSheetNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property XLSShowGridLines() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.XLSShowGridLinesColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'XLSShowGridLines' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.XLSShowGridLinesColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property XLSTextExportMode() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.XLSTextExportModeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'XLSTextExportMode' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.XLSTextExportModeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property XMLIncludeSchema() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.XMLIncludeSchemaColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'XMLIncludeSchema' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.XMLIncludeSchemaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property FTPCopy() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.FTPCopyColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FTPCopy' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.FTPCopyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property FTPServer() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.FTPServerColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FTPServer' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.FTPServerColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property FTPUserName() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.FTPUserNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FTPUserName' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.FTPUserNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property FTPPassword() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.FTPPasswordColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FTPPassword' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.FTPPasswordColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property EMAILEmail() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.EMAILEmailColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EMAILEmail' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EMAILEmailColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property EMAILOption() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.EMAILOptionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EMAILOption' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EMAILOptionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property EMAILTo() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.EMAILToColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EMAILTo' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EMAILToColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property EMAILCc() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.EMAILCcColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EMAILCc' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EMAILCcColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property EMAILBcc() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.EMAILBccColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EMAILBcc' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EMAILBccColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property EMAILAttachmentName() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.EMAILAttachmentNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EMAILAttachmentName' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EMAILAttachmentNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property EMAILSubject() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.EMAILSubjectColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EMAILSubject' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EMAILSubjectColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property EmailBodyHTML() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.EmailBodyHTMLColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EMAILBodyHTML' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EmailBodyHTMLColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property EMAILBodyText() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.EMAILBodyTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EMAILBodyText' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.EMAILBodyTextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SQLRunCriteriaAppend() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.SQLRunCriteriaAppendColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SQLRunCriteriaAppend' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.SQLRunCriteriaAppendColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property SQLRunCriteriaEditable() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.SQLRunCriteriaEditableColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SQLRunCriteriaEditable' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.SQLRunCriteriaEditableColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ActivityCreate() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.ActivityCreateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ActivityCreate' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.ActivityCreateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ActivityType() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.ActivityTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ActivityType' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.ActivityTypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ActivityPriority() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.ActivityPriorityColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ActivityPriority' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.ActivityPriorityColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ActivityScheduledFor() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.ActivityScheduledForColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ActivityScheduledFor' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.ActivityScheduledForColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Property ActivityRegarding() As String
            Get
                Try 
                    Return CType(Me(Me.tableParamerters.ActivityRegardingColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ActivityRegarding' in table 'Paramerters' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableParamerters.ActivityRegardingColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsreportXfileNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.reportXfileColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetreportXfileNull()
            Me(Me.tableParamerters.reportXfileColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsusernameNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.usernameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetusernameNull()
            Me(Me.tableParamerters.usernameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IspwNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.pwColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetpwNull()
            Me(Me.tableParamerters.pwColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsActionNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.ActionColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetActionNull()
            Me(Me.tableParamerters.ActionColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsconnectNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.connectColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetconnectNull()
            Me(Me.tableParamerters.connectColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsactionoutputtypeNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.actionoutputtypeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetactionoutputtypeNull()
            Me(Me.tableParamerters.actionoutputtypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Function IsactionoutputfilenameNull() As Boolean
            Return Me.IsNull(Me.tableParamerters.actionoutputfilenameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Sub SetactionoutputfilenameNull()
            Me(Me.tableParamerters.actionoutputfilenameColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
