' Configures two rich-text editors for line-numbered script editing, draws tree nodes by hand, and
' fills tree nodes with the fields of each host entity type so they can be picked while writing
' formulas. Each Populate method clears a node it is given and adds children whose key holds a
' table tag and a field, such as "TBL_CONTACT:" plus a display name. The visible text is that
' display name in square brackets, except for built-in activity fields, which use "this.Activity."
' paths. Field lists come from the HostFramework managers and their descriptor arrays. Most
' Populate methods write failures to the error log instead of throwing, but PopulateCustomFields
' has no handler.
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.ComponentModel
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Groups
Imports Act.Framework.Histories
Imports Act.Framework.MutableEntities
Imports Act.Framework.Notes
Imports Act.Framework.Opportunities
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Types
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports System.Drawing
Imports DevExpress.Office.Utils
Imports DevExpress.Portable

Partial Public Class frmMathFunctionEdit
    Inherits System.Windows.Forms.Form

#Region "Syntax Edit"

    ''' <summary>
    ''' Both documents are switched to inch units first, so the Distance values set below are read
    ''' as inches. Line numbering is then enabled in all three views of each editor, and the simple
    ''' and draft views get a wider left margin to hold the numbers.
    ''' </summary>
    Private Sub SetLineNumbers()
        RichEditScript.Document.Unit = DevExpress.Office.DocumentUnit.Inch
        RichEditFunctions.Document.Unit = DevExpress.Office.DocumentUnit.Inch

        ' Make sure the Script editor has line numbering enabled
        Dim SectionRich As DevExpress.XtraRichEdit.API.Native.Section = RichEditScript.Document.Sections(0)
        SectionRich.LineNumbering.CountBy = 1
        SectionRich.LineNumbering.Start = 1
        SectionRich.LineNumbering.Distance = 0.25F
        SectionRich.LineNumbering.RestartType = LineNumberingRestart.NewSection

        ' Force line numbering to be on
        RichEditScript.Views.SimpleView.AllowDisplayLineNumbers = True
        RichEditScript.Views.DraftView.AllowDisplayLineNumbers = True
        RichEditScript.Views.PrintLayoutView.AllowDisplayLineNumbers = True

        RichEditFunctions.Views.SimpleView.AllowDisplayLineNumbers = True
        RichEditFunctions.Views.DraftView.AllowDisplayLineNumbers = True
        RichEditFunctions.Views.PrintLayoutView.AllowDisplayLineNumbers = True

        RichEditScript.Views.SimpleView.AllowDisplayLineNumbers = True
        RichEditScript.Views.DraftView.AllowDisplayLineNumbers = True
        RichEditScript.Views.PrintLayoutView.AllowDisplayLineNumbers = True

        ' make larger boundaries for line numbers
        RichEditScript.Views.SimpleView.Padding = New DevExpress.Portable.PortablePadding(30, 4, 0, 0)
        RichEditScript.Views.DraftView.Padding = New DevExpress.Portable.PortablePadding(30, 4, 0, 0)

        RichEditFunctions.Views.SimpleView.AllowDisplayLineNumbers = True
        RichEditFunctions.Views.DraftView.AllowDisplayLineNumbers = True
        RichEditFunctions.Views.PrintLayoutView.AllowDisplayLineNumbers = True

        ' Make larger bondaries for linenumbers
        RichEditFunctions.Views.SimpleView.Padding = New DevExpress.Portable.PortablePadding(30, 4, 0, 0)
        RichEditFunctions.Views.DraftView.Padding = New DevExpress.Portable.PortablePadding(30, 4, 0, 0)

        ' These settings are the ones the script editor ends with. Numbering runs on across
        ' sections, starts at 1, labels every line, sits 0.1 inch from the text and uses a pale
        ' blue-violet "Line Number" style, which must already exist in the document.
        RichEditScript.Document.Sections(0).LineNumbering.RestartType = DevExpress.XtraRichEdit.API.Native.LineNumberingRestart.Continuous
        RichEditScript.Document.Sections(0).LineNumbering.Start = 1
        RichEditScript.Document.Sections(0).LineNumbering.CountBy = 1
        RichEditScript.Document.Sections(0).LineNumbering.Distance = 0.1F
        RichEditScript.Document.CharacterStyles("Line Number").ForeColor = Color.FromArgb(160, 160, 240)

        ' The functions editor gets the same final numbering settings and colour as the script
        ' editor.
        RichEditFunctions.Document.Sections(0).LineNumbering.RestartType = DevExpress.XtraRichEdit.API.Native.LineNumberingRestart.Continuous
        RichEditFunctions.Document.Sections(0).LineNumbering.Start = 1
        RichEditFunctions.Document.Sections(0).LineNumbering.CountBy = 1
        RichEditFunctions.Document.Sections(0).LineNumbering.Distance = 0.1F
        RichEditFunctions.Document.CharacterStyles("Line Number").ForeColor = Color.FromArgb(160, 160, 240)

    End Sub


#End Region

#Region "Treeviews"

    ''' <summary>
    ''' Owner-draw handler that paints each node's full bounds itself. A node that is selected while
    ''' its tree has lost focus gets an orange background with highlight-coloured text, so the
    ''' selection stays visible. Every other node is drawn on white in the tree's own fore colour.
    ''' </summary>
    Private Sub treeView_DrawNode(sender As Object, e As DrawTreeNodeEventArgs)
        If e.Node Is Nothing Then Return

        ' State is a flag set, so Selected is tested with a mask and not by equality.
        Dim bIsSelected As Boolean = ((e.State And TreeNodeStates.Selected) = TreeNodeStates.Selected)
        Dim bNoFocus As Boolean = (e.Node.TreeView.Focused = False)

        If bIsSelected AndAlso bNoFocus Then
            ' NodeFont is Nothing unless a font was set on that node, so the tree's font is used
            ' in its place.
            Dim font As Font = If(e.Node.NodeFont, e.Node.TreeView.Font)

            e.Graphics.FillRectangle(SystemBrushes.Highlight, e.Bounds)
            e.Graphics.FillRectangle(Brushes.Orange, e.Bounds)
            TextRenderer.DrawText(e.Graphics, e.Node.Text, font, e.Bounds, SystemColors.HighlightText)
        Else
            Dim font As Font = If(e.Node.NodeFont, e.Node.TreeView.Font)

            e.Graphics.FillRectangle(SystemBrushes.Highlight, e.Bounds)
            e.Graphics.FillRectangle(Brushes.White, e.Bounds)
            TextRenderer.DrawText(e.Graphics, e.Node.Text, font, e.Bounds, e.Node.TreeView.ForeColor)
        End If

    End Sub

#End Region

#Region "Entities grid"

    Private Sub cboMathEntityType_cboMathEntityLanguage(sender As Object, e As EventArgs)
        ' Stores the string form of the selected language under the "MathFormula.Language"
        ' preference key.
        Preferences.SetValue("MathFormula.Language", CStr(cboMathEntityLanguage.SelectedItem))
    End Sub


    Private Sub SyntaxEditorControl1_Initialize(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Runs when the functions editor initialises its document. It sets a 14-point Tahoma default
    ''' font, a very wide page so text wraps only past 100 inches, continuous numbering and evenly
    ''' spaced tab stops.
    ''' </summary>
    Private Sub RichEditFunctions_Initialize(sender As Object, e As EventArgs) Handles RichEditFunctions.InitializeDocument
        Const TabCount As Integer = 30

        Dim doc As DevExpress.XtraRichEdit.API.Native.Document = RichEditFunctions.Document
        ' BeginUpdate and EndUpdate sit in Try/Finally so that the document is released from
        ' update mode even if a step throws.
        doc.BeginUpdate()
        Try
            doc.DefaultCharacterProperties.FontName = "Tahoma"
            doc.DefaultCharacterProperties.FontSize = 14
            RichEditFunctions.Appearance.Text.Font = New Font("Tahoma", 14, FontStyle.Regular, GraphicsUnit.World)

            doc.Sections(0).Page.Width = Units.InchesToDocumentsF(100)
            doc.Sections(0).LineNumbering.CountBy = 1
            doc.Sections(0).LineNumbering.RestartType = DevExpress.XtraRichEdit.API.Native.LineNumberingRestart.Continuous

            ' Each tab stop is placed at a multiple of the width of four spaces in the default
            ' font. For example, if four spaces measure 0.3, the 30 stops fall at 0.3, 0.6 and so
            ' on up to 9.0.
            Dim tabWidth As SizeF = RichEditFunctions.MeasureSingleLineString("    ", doc.DefaultCharacterProperties)
            ' Tab stops are set on the first paragraph only.
            Dim tabs As DevExpress.XtraRichEdit.API.Native.TabInfoCollection = doc.Paragraphs(0).BeginUpdateTabs(True)
            Try
                Dim i As Integer
                For i = 1 To TabCount
                    Dim aTabInfo As New DevExpress.XtraRichEdit.API.Native.TabInfo
                    aTabInfo.Position = i * tabWidth.Width
                    tabs.Add(aTabInfo)
                Next i
            Finally
                ' EndUpdateTabs runs in Finally, so the stops already added are applied even if
                ' the loop fails partway.
                doc.Paragraphs(0).EndUpdateTabs(tabs)
            End Try
        Finally
            doc.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a highlight token that covers the half-open range from start to end. For example,
    ''' start 10 and end 15 give a token of length 5 that covers positions 10 through 14 in the
    ''' given colour.
    ''' </summary>
    Private Function CreateToken(start As Integer, [end] As Integer, foreColor As Color) As SyntaxHighlightToken

        ' Create a new token
        Dim properties As New SyntaxHighlightProperties()
        properties.ForeColor = foreColor

        Return New SyntaxHighlightToken(start, [end] - start, properties)
    End Function

    Private Sub GridEXEntities_SelectionChanged(sender As Object, e As EventArgs)
        RefreshList()
    End Sub

    Private Sub RefreshList()
        Try

        Catch ex As Exception
            LogError.Write(ex, "RefreshList")
        End Try
    End Sub

    Private Sub PopulateFieldList()
        Try

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:RefreshFieldList")
        End Try
    End Sub

    ''' <summary>
    ''' Lists the built-in activity fields first, then the display fields of the custom sub-entity
    ''' registered as "TOOLKITEXTENDED_ACTV". The node is cleared first, so calling this again
    ''' replaces the list instead of duplicating it.
    ''' </summary>
    Public Sub PopulateActivityFields(node As TreeNode)
        Try
            node.Nodes.Clear()
            ' Built-in entries use "TBL_ACTIVITY:this.Activity." plus the property name as the
            ' key, and their text is a friendly label without brackets.
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.AlarmDue", "AlarmDue")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.AssociatedWith", "AssociatedWith")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.ContactCount", "ContactCount")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.StartTime", "Date - Start")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.EndTime", "Date - End")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.Details", "Details")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.Duration", "Duration")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.DurationValue", "DurationValue")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.EmailSubject", "EmailSubject")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.EmailBody", "EmailBody")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.EditDate", "EditDate")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.EventName", "EventName")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.HasAttachment", "HasAttachment")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.IsAlarmed", "IsAlarmed")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.IsCleared", "IsCleared")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.IsPrivate", "IsPrivate")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.IsTimeless", "IsTimeless")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.ListDisplayOccurEndTime", "ListDisplayOccurEndTime")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.ListDisplayOccurTime", "ListDisplayOccurTime")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.ListDisplayScheduledWith", "ListDisplayScheduledWith")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.Location", "Location")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.PriorityName", "PriorityName")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.ScheduledBy", "ScheduledBy")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.ScheduledFor", "ScheduledFor")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.ScheduledWith", "ScheduledWith")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.ScheduledWithCompany", "ScheduledWithCompany")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.ScheduledWithEmail", "ScheduledWithEmail")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.ScheduledWithPhone", "ScheduledWithPhone")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.ScheduledWithPhoneExt", "ScheduledWithPhoneExt")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.TimeAndDurationString", "TimeAndDurationString")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.TimeString", "TimeString")
            node.Nodes.Add("TBL_ACTIVITY:this.Activity.TypeName", "TypeName")

            ' Get the available subEntities
            Dim customEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, "TOOLKITEXTENDED_ACTV")

            ' When no manager is found for the sub-entity, only the built-in fields are listed.
            If customEntityManager IsNot Nothing Then
                Dim entityDescriptors As CustomEntityFieldDescriptor() = customEntityManager.GetCustomEntityFieldDescriptors()
                For Each dbfd As CustomEntityFieldDescriptor In entityDescriptors
                    ' Both this value and each Case label are upper-cased, so the names are
                    ' matched without regard to case.
                    Dim sDisplayName As String = dbfd.DisplayName.ToUpper
                    Select Case sDisplayName
                        ' This Case has an empty body, so it adds nothing and "Record Creator" is
                        ' left out just like the names that use Continue For.
                        Case "Record Creator".ToUpper
                        Case "Last Edited By".ToUpper
                            Continue For
                        Case "Record Manager".ToUpper
                            Continue For
                        Case "Edit Date".ToUpper
                            Continue For
                        Case "Create Date".ToUpper
                            Continue For
                        Case "Completed".ToUpper
                            Continue For
                        Case "ChildEntityID".ToUpper
                            Continue For
                        Case "ColorInList".ToUpper
                            Continue For
                        Case "PositionInList".ToUpper
                            Continue For
                        Case "ChildEntityName".ToUpper
                            Continue For
                        Case "ParentEntityID".ToUpper
                            Continue For
                        Case "ParentEntityName".ToUpper
                            Continue For
                        Case Else
                            ' Custom activity fields are keyed by the raw display name after
                            ' "TBL_ACTIVITY:", and their text is that name in brackets.
                            node.Nodes.Add("TBL_ACTIVITY:" & dbfd.DisplayName, "[" & dbfd.DisplayName & "]")
                    End Select
                Next
            End If

        Catch ex As Exception
            ' Any failure is logged, and the node keeps whatever children were added before it.
            LogError.Write(ex, "frmIntelliFind:Populate_ActivityFields")
        End Try
    End Sub


    Public Sub PopulateAssociationFields()
    End Sub

    Public Sub PopulateCompanyFields(node As TreeNode)
        Try
            node.Nodes.Clear()

            ' GetFieldDescriptors returns the base DBFieldDescriptor array, and each element is
            ' cast to the loop variable's type as it is read.
            Dim entityDescriptors As DBFieldDescriptor() = HostFramework.Companies.GetFieldDescriptors()

            ' An element that is not a CompanyFieldDescriptor raises an InvalidCastException,
            ' which is caught below and leaves a partial list.
            For Each companyFieldDescriptor As CompanyFieldDescriptor In entityDescriptors
                node.Nodes.Add("TBL_COMPANY:" & companyFieldDescriptor.DisplayName, "[" & companyFieldDescriptor.DisplayName & "]")
            Next
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_CompanyFields")
        End Try

    End Sub

    Public Sub PopulateContactFields(node As TreeNode)
        Try
            node.Nodes.Clear()

            Dim entityDescriptors As DBFieldDescriptor() = HostFramework.Contacts.GetFieldDescriptors()

            For Each dbfd As ContactFieldDescriptor In entityDescriptors
                node.Nodes.Add("TBL_CONTACT:" & dbfd.DisplayName, "[" & dbfd.DisplayName & "]")
            Next
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_ContactFields")
        End Try

    End Sub

    ''' <summary>
    ''' Lists the fields of a custom entity found by its table name or, failing that, by its typed
    ''' name. A Nothing name leaves the node empty. Exceptions are not caught here and reach the
    ''' caller.
    ''' </summary>
    Public Sub PopulateCustomFields(node As TreeNode, sEntityname As String)
        node.Nodes.Clear()
        If sEntityname IsNot Nothing Then
            Dim CustomEntityDescriptorTmp As CustomEntityDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, sEntityname)
            ' For the fallback, "Custom Orders List" becomes "CUSTOM ORDERS LIST", then "ORDERS
            ' LIST", then "ORDERS". Replace removes every match, not just a leading "CUSTOM " or a
            ' trailing " LIST".
            If CustomEntityDescriptorTmp Is Nothing Then
                'User typed the name, not the table name
                Dim name2 As String = sEntityname.ToUpper.Replace("CUSTOM ", "")
                name2 = name2.ToUpper.Replace(" LIST", "")
                CustomEntityDescriptorTmp = Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, name2)
            End If
            If CustomEntityDescriptorTmp IsNot Nothing Then
                Dim customEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(CustomEntityDescriptorTmp)
                If customEntityManager IsNot Nothing Then
                    For Each customEntityFieldDescriptor As CustomEntityFieldDescriptor In customEntityManager.GetCustomEntityFieldDescriptors()
                        ' The key keeps sEntityname exactly as it was passed, not the stripped
                        ' name, giving "TBL_CUSTOM:" + entity + ":" + field.
                        node.Nodes.Add("TBL_CUSTOM:" & sEntityname & ":" & customEntityFieldDescriptor.DisplayName, "[" & customEntityFieldDescriptor.DisplayName & "]")
                    Next
                End If
            End If
        End If
    End Sub

    Public Sub PopulateDocumentsFields(node As TreeNode)
        Try
            ' Only clears the node, so the documents branch stays empty.
            node.Nodes.Clear()
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_DocumentsFields")
        End Try

    End Sub

    Public Sub PopulateGroupFields(node As TreeNode)
        Try
            node.Nodes.Clear()

            ' Same pattern as the company list, with each element cast to GroupFieldDescriptor and
            ' keyed under "TBL_GROUP:".
            Dim entityDescriptors As DBFieldDescriptor() = HostFramework.Groups.GetFieldDescriptors()

            For Each dbfd As GroupFieldDescriptor In entityDescriptors
                node.Nodes.Add("TBL_GROUP:" & dbfd.DisplayName, "[" & dbfd.DisplayName & "]")
            Next
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_GroupFields")
        End Try

    End Sub

    Public Sub PopulateHistoryFields(node As TreeNode)
        Try
            node.Nodes.Clear()

            ' History fields are keyed under "TBL_HISTORY:", and any element that fails the cast
            ' to HistoryFieldDescriptor ends the loop through the logged exception.
            Dim entityDescriptors As DBFieldDescriptor() = HostFramework.Histories.GetFieldDescriptors()

            For Each dbfd As HistoryFieldDescriptor In entityDescriptors
                node.Nodes.Add("TBL_HISTORY:" & dbfd.DisplayName, "[" & dbfd.DisplayName & "]")
            Next
        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_HistoryFields")
        End Try

    End Sub

    Public Sub PopulateNoteFields(node As TreeNode)
        Try
            node.Nodes.Clear()

            ' Note fields are keyed under "TBL_NOTE:" in the same way.
            Dim entityDescriptors As DBFieldDescriptor() = HostFramework.Notes.GetFieldDescriptors()

            For Each dbfd As NoteFieldDescriptor In entityDescriptors
                node.Nodes.Add("TBL_NOTE:" & dbfd.DisplayName, "[" & dbfd.DisplayName & "]")
            Next

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_NoteFields")
        End Try

    End Sub

    Public Sub PopulateOpportunityFields(node As TreeNode)
        Try
            node.Nodes.Clear()

            ' Opportunity descriptors are read through the MutableEntityFieldDescriptor type and
            ' keyed under "TBL_OPPORTUNITY:".
            Dim entityDescriptors As DBFieldDescriptor() = HostFramework.Opportunities.GetFieldDescriptors()

            For Each dbfd As MutableEntityFieldDescriptor In entityDescriptors
                node.Nodes.Add("TBL_OPPORTUNITY:" & dbfd.DisplayName, "[" & dbfd.DisplayName & "]")
            Next

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:Populate_OpportunityFields")
        End Try

    End Sub

    Public Sub PopulateOpportunityProductFields(node As TreeNode)
        ' The loop variable is declared here with its own type, so each
        ' MutableEntityFieldDescriptor from the product manager is converted to
        ' CustomEntityFieldDescriptor as it is assigned. A failed conversion is logged below.
        Dim dbfd As CustomEntityFieldDescriptor
        Try
            node.Nodes.Clear()

            ' Get the available subEntities
            Dim entityDescriptors As MutableEntityFieldDescriptor() = HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors()

            For Each dbfd In entityDescriptors
                ' Opportunity product fields are keyed under "TBL_OPPORTUNITYPRODUCT:" with the
                ' display name in brackets as their text.
                node.Nodes.Add("TBL_OPPORTUNITYPRODUCT:" & dbfd.DisplayName, "[" & dbfd.DisplayName & "]")
            Next


        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:PopulateOpportunityProductFields")
        End Try

    End Sub

#End Region


    Public Sub xxPopulateTreeView()
        Try

        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    Private Sub TreeView1_BeforeSelect(sender As Object, e As TreeViewCancelEventArgs)

    End Sub

    Private Sub TreeView2_BeforeSelect(sender As Object, e As TreeViewCancelEventArgs)

    End Sub
End Class
