' Fills a two-pane snippet picker: choosing a category node in TreeView1 clears TreeView2 and
' refills it with template entries, and choosing a leaf in TreeView2 enables the two add buttons.
' Each entry is added with a key (the node Name) that holds a colon-separated tag and a code
' template with angle-bracket placeholders, and a Text that holds the readable label.
' PopulateFunctionsList routes a category string to the populateFunction_ helpers; the operators,
' automations and actions lists have their own public fillers. Every filler writes into the shared
' TreeView2, so whichever runs last decides what the user sees.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Partial Public Class frmMathFunctionEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Routes the selected category node's Name to a filler. Names must match these literals as
    ''' written, and "Aggregate" and "Control" are mixed case while the others are upper case. A
    ''' node whose Name matches no case leaves TreeView2 empty and both buttons disabled.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs)

        ' Resets the picker first, so an entry from the previous category can't still be added
        ' while the new list is built.
        Me.TreeView2.Nodes.Clear()
        Me.TreeView2.ShowPlusMinus = True
        btnAddScript.Enabled = False
        bbadd2.Enabled = False

        Select Case TreeView1.SelectedNode.Name
            Case "AUTOMATION"
                PopulateAutomationsList()
            Case "FIELDS"
                ' FIELDS always opens on the Contact table's fields.
                PopulateTableList("Contact")
            Case "ACTIONS"
                PopulateActionsList()
            Case "OPERATORS"
                PopulateOperatorsList()
            Case "FUNCTIONS"
                ' An empty type string reaches Case Else in PopulateFunctionsList, which lists
                ' every function group together.
                PopulateFunctionsList("")
            Case "Aggregate"
                PopulateFunctionsList("Aggregate")
            Case "DATETIME"
                PopulateFunctionsList("DateTime")
            Case "LOGICAL"
                PopulateFunctionsList("Logical")
            Case "MATH"
                PopulateFunctionsList("Math")
            Case "STRING"
                PopulateFunctionsList("String")
            Case "VALUES"
                ' Passes "Value", which PopulateFunctionsList handles the same way as "Values".
                PopulateFunctionsList("Value")
            Case "Control"
                PopulateFunctionsList("Control")

        End Select

    End Sub

    Private Sub TreeView2_AfterSelect(sender As Object, e As TreeViewEventArgs)
        ' Enables adding only when the selected node has no children, so a group node that holds
        ' child entries can't be inserted. Each node added by the helpers in this class is a
        ' top-level node with no children, so picking any of them enables both buttons.
        Me.btnAddScript.Enabled = TreeView2.SelectedNode.Nodes.Count = 0
        Me.bbadd2.Enabled = TreeView2.SelectedNode.Nodes.Count = 0
    End Sub

    ''' <summary>
    ''' Clears TreeView2 itself, so it can be called from outside the AfterSelect handler without
    ''' leaving stale entries.
    ''' </summary>
    Public Sub PopulateFunctionsList(ByVal type As String)

        Me.TreeView2.Nodes.Clear()

        Select Case type
            Case "Math"
                populateFunction_Math()
            Case "DateTime"
                populateFunction_DateTime()
            Case "Logical"
                populateFunction_Logical()
            Case "String"
                populateFunction_String()
            Case "Values"
                populateFunction_Values()
            Case "Value"
                populateFunction_Values()
            ' "Aggregate" matches a case with no body, so TreeView2 stays empty for that category.
            Case "Aggregate"
            Case "Control"
                populateFunction_Controls()
            ' Any other string, including "", appends the Math, DateTime, Logical, String, Values
            ' and Controls groups in that order into one list.
            Case Else
                populateFunction_Math()
                populateFunction_DateTime()
                populateFunction_Logical()
                populateFunction_String()
                populateFunction_Values()
                populateFunction_Controls()

        End Select

    End Sub

    ''' <summary>
    ''' Each key is "FUNCTION:MATH:" followed by the template to insert. Placeholders such as
    ''' &lt;NumberField1&gt; are filled in later, and the label shows the same argument in square
    ''' brackets, e.g. "Round to decimal [NumberField], [Precision]".
    ''' </summary>
    Private Sub populateFunction_Math()

        TreeView2.Nodes.Add("FUNCTION:MATH:Value.Absolute(<NumberField1>)", "Absolute [NumberField]")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.Ceiling(<NumberField1>)", "Ceiling [NumberField]")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.ConvertToString(<NumberField1>)", "Convert To String [NumberField]")

        TreeView2.Nodes.Add("FUNCTION:MATH:Value.ConvertToNumber(<CharacterField1>)", "Convert To Whole Number [CharacterField]")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.ConvertToDecimal(<CharacterField1>)", "Convert To Decimal [CharacterField]")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.ConvertToDate(<CharacterField1>)", "Convert To Date [CharacterField]")

        TreeView2.Nodes.Add("FUNCTION:MATH:Value.Floor(<NumberField1>)", "Floor [NumberField]")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.Maximum(<NumberField1>, <Precision1>)", "Maximum [NumberField], [Precision]")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.Minimum(<NumberField1>, <Precision1>)", "Minimum [NumberField], [Precision]")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.Round(<NumberField1>)", "Round to whole number [NumberField]")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.Round(<NumberField1>, <Precision1>)", "Round to decimal [NumberField], [Precision]")

    End Sub

    ''' <summary>
    ''' Date and time templates use the same FUNCTION:MATH tag as the math group, so the tag alone
    ''' does not tell the two groups apart.
    ''' </summary>
    Private Sub populateFunction_DateTime()


        TreeView2.Nodes.Add("FUNCTION:MATH:Value.AddDays(<DateField1>, <Count1>)", "Add Days [DateField], [Count]")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.AddHours(<DateField1>, <Count1>)", "Add Hours [DateField], [Count]")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.AddMinutes(<DateField1>, <Count1>)", "Add Minutes [DateField], [Count]")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.AddMonths(<DateField1>, <Count1>)", "Add months [DateField], [Count]")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.AddYears(<DateField1>, <Count1>)", "Add AddYears [DateField], [Count]")

        TreeView2.Nodes.Add("FUNCTION:MATH:Value.DateDiffDay(<DateField1>, <DateField2>)", "Date Difference in days [DateField1], [DateField2]")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.DateDiffHour(<DateField1>, <DateField2>)", "Date Difference in hours [DateField1], [DateField2]")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.DateDiffMinute(<DateField1>, <DateField2>)", "Date Difference in minutes [DateField1], [DateField2)")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.DateDiffMonth(<DateField1>, <DateField2>)", "Date Difference in months [DateField1], [DateField2)")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.DateDiffYear(<DateField1>, <DateField2>)", "Date Difference in years [DateField1], [DateField2)")

        TreeView2.Nodes.Add("FUNCTION:MATH:Value.DateDiffYear(<DateField1>)", "Date field as day numeric [DateField1]")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.GetDayOfWeek(<DateField1>)", "Date field as day of week [DateField1]")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.GetDayOfMonth(<DateField1>)", "Date field as month [DateField1]")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.GetDayOfYear(<DateField1>)", "Date field as day of year [DateField1]")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.GetMonth(<DateField1>)", "Date field as month [DateField1]")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.GetHour(<DateField1>)", "Date field as hour [DateField1]")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.GetYear(<DateField1>)", "Date field as year [DateField1]")

        ' Entries with empty parentheses take no placeholders and can be inserted as they are.
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.CurrentHour()", "Current Hour")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.CurrentMinute()", "Current Minute")

        TreeView2.Nodes.Add("FUNCTION:MATH:Value.CurrentMonth()", "Current Month")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.CurrentYear()", "Current Year")

        TreeView2.Nodes.Add("FUNCTION:MATH:Value.CurrentDate()", "Today as full date and time")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.CurrentDay()", "Today as date only")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.CurrentDateShort()", "Today as short date format")
        TreeView2.Nodes.Add("FUNCTION:MATH:Value.CurrentDateLong()", "Today as long date format")

    End Sub

    ''' <summary>
    ''' Builds multi-line C# sample snippets. The whole snippet, line breaks included, becomes the
    ''' node key after the FUNCTION:MATH: tag, and the user only sees the short label.
    ''' </summary>
    Private Sub populateFunction_Logical()

        Dim Code As String

        ' Resetting Code to Nothing starts each snippet fresh. VB concatenation treats Nothing as
        ' an empty string, so the first += yields just "Int32 A = 3;" plus CRLF.
        Code = Nothing
        Code += "Int32 A = 3;" & vbCrLf
        Code += "Int32 B = 5;" & vbCrLf
        Code += "" & vbCrLf
        Code += "if (A == B)" & vbCrLf
        Code += "{" & vbCrLf
        Code += "  Console.WriteLine(""A = B"");" & vbCrLf
        Code += "}" & vbCrLf

        Code += "else if (A > B) " & vbCrLf
        Code += "{" & vbCrLf
        Code += "  Console.WriteLine(""A Is greater Then B"");" & vbCrLf
        Code += "}" & vbCrLf

        Code += "else if (A < B) " & vbCrLf
        Code += "{" & vbCrLf
        Code += "  Console.WriteLine(""A Is less Then B"");" & vbCrLf
        Code += "}" & vbCrLf
        ' With A = 3 and B = 5, the sample takes the A < B branch. The snippet is only stored as
        ' text here and is not run.
        TreeView2.Nodes.Add("FUNCTION:MATH:" & Code, "If a field equals another value")

        Code = Nothing
        Code += "String A = ""FieldToCheck"" ;" & vbCrLf
        Code += "" & vbCrLf
        Code += "if ( String.IsNullOrEmpty(A) )" & vbCrLf
        Code += "{" & vbCrLf
        Code += "  Console.WriteLine("" Field is empty"");" & vbCrLf
        Code += "}" & vbCrLf
        Code += "else " & vbCrLf
        Code += "{" & vbCrLf
        Code += "  Console.WriteLine(""Field Has text"");" & vbCrLf
        Code += "}" & vbCrLf
        TreeView2.Nodes.Add("FUNCTION:MATH:" & Code, "If a field is empy")

        ' The sample uses inclusive bounds: A = 4 with Low = 3 and High = 5 passes both >= and <=.
        ' A equal to 3 or 5 would also count as between.
        Code = Nothing
        Code += "Int32 A = 4;" & vbCrLf
        Code += "Int32 Low = 3;" & vbCrLf
        Code += "Int32 High = 5;" & vbCrLf
        Code += "" & vbCrLf
        Code += "if (A >= Low && A <= High)" & vbCrLf
        Code += "{" & vbCrLf
        Code += "  Console.WriteLine(""A is between Low and High"");" & vbCrLf
        Code += "}" & vbCrLf
        Code += "else " & vbCrLf
        Code += "{" & vbCrLf
        Code += "  Console.WriteLine(""A is outside Low and High"");" & vbCrLf
        Code += "}" & vbCrLf
        TreeView2.Nodes.Add("FUNCTION:MATH:" & Code, "If a value is between")

        ' Single-line entries follow the same key format but carry the statement or call directly,
        ' with no placeholders to fill.
        TreeView2.Nodes.Add("FUNCTION:MATH:IsNull(value)", "Is Null")
        TreeView2.Nodes.Add("FUNCTION:MATH:IsNullOrEmpty(string)", "Is Null or Empty")
        TreeView2.Nodes.Add("FUNCTION:MATH:System.Windows.Forms.MessageBox.Show(""Message here."");", "Message box")
        TreeView2.Nodes.Add("FUNCTION:MATH:System.Diagnostics.Debugger.Break();", "Diagnostics")

        ' The sample shows a Yes/No MessageBox and branches on whether the result equals
        ' DialogResult.Yes.
        Code = Nothing
        Code += "string message = ""Do you want to answer yes?"" ;" & vbCrLf
        Code += "string title = ""My Window"" ;" & vbCrLf
        Code += "MessageBoxButtons buttons = MessageBoxButtons.YesNo ;" & vbCrLf
        Code += "DialogResult result = MessageBox.Show(message, title, buttons) ;" & vbCrLf
        Code += "" & vbCrLf
        Code += "if (result == DialogResult.Yes)" & vbCrLf
        Code += "{" & vbCrLf
        Code += "  Console.WriteLine("" User answered YES"");" & vbCrLf
        Code += "}" & vbCrLf
        Code += "else " & vbCrLf
        Code += "{" & vbCrLf
        Code += "  Console.WriteLine(""User answered NO"");" & vbCrLf
        Code += "}" & vbCrLf
        TreeView2.Nodes.Add("FUNCTION:MATH:" & Code, "Ask a question")

    End Sub

    ''' <summary>
    ''' String templates use "Contact" as the middle segment of the key. Most call methods on the
    ''' field placeholder itself, while ToProper and Join go through Value.
    ''' </summary>
    Private Sub populateFunction_String()

        TreeView2.Nodes.Add("Function:Contact:<CharacterField1>.Contains(""Value"")", "[Field] Contains this 'Value' ")
        TreeView2.Nodes.Add("FUNCTION:Contact:<CharacterField1>.EndsWith(""Value"")", "[Field] EndsWith this 'Value' ")
        TreeView2.Nodes.Add("FUNCTION:Contact:<CharacterField1>.StartsWith(""Value"")", "[Field] StartsWith this 'Value' ")

        TreeView2.Nodes.Add("FUNCTION:Contact:<CharacterField1>.ToUpper()", "[Field] to UPPERCASE")
        TreeView2.Nodes.Add("FUNCTION:Contact:<CharacterField1>.ToLower()", "[Field] to lowercase")
        TreeView2.Nodes.Add("FUNCTION:Contact:Value.ToProper(<CharacterField1>)", "[Field] to Proper Case")
        TreeView2.Nodes.Add("FUNCTION:Contact:<CharacterField1>.Trim()", "[Field] Remove Blank Spaces")

        TreeView2.Nodes.Add("FUNCTION:Contact:Value.Join(<CharacterField1>, <CharacterField2>)", "[Field1] + [Field2] Join two fields together ")
        TreeView2.Nodes.Add("FUNCTION:Contact:<CharacterField1>.Replace(""ValueToRemove"", ""ValueToAdd"")", "[Field] Replace <ValueToRemove> <ValueToAdd>")

        TreeView2.Nodes.Add("FUNCTION:Contact:Value.ConvertToString(<NumberField1>)", "[FieldNumeric] To String")

    End Sub

    ''' <summary>
    ''' Both branches add the same five labelled entries under the CONTROLS:Controls tag. They
    ''' differ only in the first argument to Script.FindControl: this.Form in the first branch, App
    ''' in the second.
    ''' </summary>
    Private Sub populateFunction_Controls()

        If Me.Controls IsNot Nothing Then
            TreeView2.Nodes.Add("CONTROLS:Controls:Script.FindControl(this.Form,""<ControlName>"").Visible = false;", "Hide a control on the form <ControlName>")
            TreeView2.Nodes.Add("CONTROLS:Controls:Script.FindControl(this.Form,""<ControlName>"").Enabled = false;", "Lock a control on the form <ControlName>")
            TreeView2.Nodes.Add("CONTROLS:Controls:Script.FindControl(this.Form,""<ControlName>"").Visible = true;", "UnHide a control on the form <ControlName>")
            TreeView2.Nodes.Add("CONTROLS:Controls:Script.FindControl(this.Form,""<ControlName>"").Enabled = true;", "UnLock a control on the form <ControlName>")
            TreeView2.Nodes.Add("CONTROLS:Controls:Control ctr = Script.FindControl(this.Form,""<ControlName>"");", "Find a control on the form <ControlName>")
        Else
            TreeView2.Nodes.Add("CONTROLS:Controls:Script.FindControl(App,""<ControlName>"").Visible = false;", "Hide a control on the form <ControlName>")
            TreeView2.Nodes.Add("CONTROLS:Controls:Script.FindControl(App,""<ControlName>"").Enabled = false;", "Lock a control on the form <ControlName>")
            TreeView2.Nodes.Add("CONTROLS:Controls:Script.FindControl(App,""<ControlName>"").Visible = true;", "UnHide a control on the form <ControlName>")
            TreeView2.Nodes.Add("CONTROLS:Controls:Script.FindControl(App,""<ControlName>"").Enabled = true;", "UnLock a control on the form <ControlName>")
            TreeView2.Nodes.Add("CONTROLS:Controls:Control ctr = Script.FindControl(App,""<ControlName>"");", "Find a control on the form <ControlName>")

        End If

    End Sub

    ''' <summary>
    ''' Turning Sorted off keeps the entries in the order they are added, so each table's GET sits
    ''' right above its SET. The property stays False for any later fill of TreeView2.
    ''' </summary>
    Private Sub populateFunction_Values()

        TreeView2.Sorted = False

        ' The key segment after GETSET names the table, and the same name is passed as the first
        ' argument of GetValue and SetValue.
        TreeView2.Nodes.Add("GETSET:Contact:GetValue(""Contact"",<FieldLabel>)", "Contact GET Value <FieldName>")
        TreeView2.Nodes.Add("GETSET:Contact:SetValue(""Contact"",<FieldLabel>, <Value>)", "Contact SET Value <FieldName> <Value>")

        TreeView2.Nodes.Add("GETSET:Company:GetValue(""Company"",<FieldLabel>)", "Company GET Value <FieldName>")
        TreeView2.Nodes.Add("GETSET:Company:SetValue(""Company"",<FieldLabel>, <Value>)", "Company SET Value <FieldName> <Value>")

        TreeView2.Nodes.Add("GETSET:Group:GetValue(""Group"",<FieldLabel>)", "Group GET Value <FieldName>")
        TreeView2.Nodes.Add("GETSET:Group:SetValue(""Group"",<FieldLabel>, <Value>)", "Group SET Value <FieldName> <Value>")

        TreeView2.Nodes.Add("GETSET:Opportunity:GetValue(""Opportunity"",<FieldLabel>)", "Opportunity GET Value <FieldName>")
        TreeView2.Nodes.Add("GETSET:Opportunity:SetValue(""Opportunity"",<FieldLabel>, <Value>)", "Opportunity SET Value <FieldName> <Value>")

        ' Custom tables are listed only when ShowCustomTables is set.
        If ShowCustomTables Then
            Dim count As Integer = 4
            Dim row As ModuleOptions.AvailViewsRow
            ' Only rows flagged ViewIsCustomTable are added, each as a GET/SET pair. For a view
            ' named Projects, the key would be
            ' GETSET:TBL_CUSTOM-Projects:GetValue("Projects",<FieldLabel>) and the label would be
            ' "Projects GET Value <FieldName>".
            For Each row In AvailViewsDataTable.Rows
                If row.ViewIsCustomTable Then
                    TreeView2.Nodes.Add("GETSET:TBL_CUSTOM-" & row.ViewName & ":GetValue(""" & row.ViewName & """,<FieldLabel>)", row.ViewName & " GET Value <FieldName>")
                    TreeView2.Nodes.Add("GETSET:TBL_CUSTOM-" & row.ViewName & ":SetValue(""" & row.ViewName & """,<FieldLabel>, <Value>)", row.ViewName & " SET Value <FieldName> <Value>")
                    count += 1
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Operator keys have only two colon-separated parts, the tag and the token itself, unlike the
    ''' three-part function keys. Word operators such as In, Between, And, Or and Not are stored
    ''' exactly as spelled.
    ''' </summary>
    Public Sub PopulateOperatorsList()

        TreeView2.Nodes.Clear()
        TreeView2.Nodes.Add("OPERATORS:+", "Plus  (+)")
        TreeView2.Nodes.Add("OPERATORS:-", "Minus (-)")
        TreeView2.Nodes.Add("OPERATORS:*", "Multiply (*)")
        TreeView2.Nodes.Add("OPERATORS:/", "Divide (/)")
        TreeView2.Nodes.Add("OPERATORS:%", "Percentage (%)")
        TreeView2.Nodes.Add("OPERATORS:|", "Bar (|)")
        TreeView2.Nodes.Add("OPERATORS:&", "Ampersand (&)")
        TreeView2.Nodes.Add("OPERATORS:==", "Equals (==)")
        TreeView2.Nodes.Add("OPERATORS:!=", "Not Equals (!=)")
        TreeView2.Nodes.Add("OPERATORS:<", "Less Then (<)")
        TreeView2.Nodes.Add("OPERATORS:<=", "Less Then or Equal (<=)")
        TreeView2.Nodes.Add("OPERATORS:>", "Greater Then (>)")
        TreeView2.Nodes.Add("OPERATORS:>=", "Greater Then or Equal (>=)")
        TreeView2.Nodes.Add("OPERATORS:In", "In (In)")
        TreeView2.Nodes.Add("OPERATORS:Between", "Between (Between)")
        TreeView2.Nodes.Add("OPERATORS:And", "And (And)")
        TreeView2.Nodes.Add("OPERATORS:Or", "Or (Or)")
        TreeView2.Nodes.Add("OPERATORS:Not", "Not (Not)")

    End Sub

    ''' <summary>
    ''' Clears TreeView2, then for each record type passes the node found under the key
    ''' "AUTOMATION:&lt;type&gt;" together with the type name. Custom tables go under the key
    ''' AUTOMATION:TBL_CUSTOM but are passed the type name "CUSTOM".
    ''' </summary>
    Public Sub PopulateAutomationsList()

        Try

            TreeView2.Nodes.Clear()

            PopulatecboAutomationTypes(TreeView2.Nodes("AUTOMATION:Activity"), "Activity")
            PopulatecboAutomationTypes(TreeView2.Nodes("AUTOMATION:Contact"), "Contact")
            PopulatecboAutomationTypes(TreeView2.Nodes("AUTOMATION:Company"), "Company")
            PopulatecboAutomationTypes(TreeView2.Nodes("AUTOMATION:Group"), "Group")
            PopulatecboAutomationTypes(TreeView2.Nodes("AUTOMATION:Opportunity"), "Opportunity")
            PopulatecboAutomationTypes(TreeView2.Nodes("AUTOMATION:History"), "History")
            PopulatecboAutomationTypes(TreeView2.Nodes("AUTOMATION:Note"), "Note")
            PopulatecboAutomationTypes(TreeView2.Nodes("AUTOMATION:TBL_CUSTOM"), "CUSTOM")

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:PopulateAutomationsList")
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same pattern as PopulateAutomationsList but uses the ACTION: prefix. It also
    ''' adds a MENU entry, whose key has no prefix, as the second item in the order.
    ''' </summary>
    Public Sub PopulateActionsList()

        Try

            TreeView2.Nodes.Clear()

            PopulatecboActionsTypes(TreeView2.Nodes("ACTION:Activity"), "Activity")
            PopulatecboActionsTypes(TreeView2.Nodes("MENU"), "MENU")
            PopulatecboActionsTypes(TreeView2.Nodes("ACTION:Contact"), "Contact")
            PopulatecboActionsTypes(TreeView2.Nodes("ACTION:Company"), "Company")
            PopulatecboActionsTypes(TreeView2.Nodes("ACTION:Group"), "Group")
            PopulatecboActionsTypes(TreeView2.Nodes("ACTION:Opportunity"), "Opportunity")
            PopulatecboActionsTypes(TreeView2.Nodes("ACTION:History"), "History")
            PopulatecboActionsTypes(TreeView2.Nodes("ACTION:Note"), "Note")
            PopulatecboActionsTypes(TreeView2.Nodes("ACTION:TBL_CUSTOM"), "CUSTOM")

        Catch ex As Exception
            LogError.Write(ex, "frmIntelliFind:PopulateActionsList")
        End Try

    End Sub

End Class
