' Turns script text in the math-function editor into runnable form and tests it. Bracketed
' placeholder tokens are resolved by asking the user through selection dialogs, and field and text
' snippets are pasted into the script editor at the caret. The script and function panes are
' merged with current ACT record data, built from DataEntryForm and Entityname, and then compiled
' and run. GetScriptMerged and GetFunctionMerged build the same context and differ only in which
' editor pane they read. TogglePreview swaps the merged script in for the original and restores it
' on the next call with preview off, while RunTest merges both panes, times the compile-and-run
' and reports the outcome in message boxes.
Imports System.Reflection
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text.RegularExpressions
Imports Gallanex.Common.Classes.Math
Imports DevExpress.XtraRichEdit.API.Native
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Gallanex.Common.Classes
Imports System.ComponentModel

Partial Public Class frmMathFunctionEdit
  Inherits System.Windows.Forms.Form



#Region " Helper Functions"

  ''' <summary>
  ''' Returns the text with every bracketed token replaced, or an empty string if the user cancels
  ''' any dialog or anything throws. A left bracket with no right bracket after it stops the loop
  ''' and the text so far is returned.
  ''' </summary>
  Public Function getFieldUsingBrackets(ByVal RawTextString As String, ByVal LeftBracket As String, ByVal RightBracket As String) As String
    Try
      ' Each pass takes the first left and the next right bracket, asks the user for a value and
      ' replaces every copy of that token. The loop ends only when no left bracket is left, so
      ' replacement text must never contain LeftBracket, or it is picked up and prompted for
      ' again.
      While Not RawTextString.IndexOf(LeftBracket) = -1
        Dim RawFieldStartPosition As Integer = -1
        Dim RawFieldEndPosition As Integer = -1

        RawFieldStartPosition = RawTextString.IndexOf(LeftBracket)
        RawFieldEndPosition = RawTextString.IndexOf(RightBracket, RawFieldStartPosition + LeftBracket.Length)

        If (Not RawFieldStartPosition = -1) And (Not RawFieldEndPosition = -1) Then
          ' Both brackets are expected to have the same length: the length here subtracts
          ' RightBracket.Length. Example with "<" and ">": in "a<Count1>b" start is 1 and the
          ' right bracket is at 8, so Substring(2, 6) gives "Count1". The right bracket is searched
          ' for after the left one, so a right bracket earlier in the text does not end the token.
          Dim sBracketedField As String = RawTextString.Substring(RawFieldStartPosition + LeftBracket.Length, RawFieldEndPosition - RawFieldStartPosition - RightBracket.Length)
          ' fdt is only set in the final Else branch, where it decides whether the inserted field
          ' reference is wrapped in DateTime.Parse; the dialog branches above never read it.
          Dim fdt As Act.Framework.Database.FieldDataType = Act.Framework.Database.FieldDataType.Character
          ' Tokens are matched by a case-insensitive prefix, so "Count1" and "PRECISION2" both
          ' open the precision dialog, and the first matching branch in this chain wins.
          ' Cancelling any dialog returns String.Empty for the whole text, which discards
          ' replacements already made in earlier passes.
          If sBracketedField.ToUpper.StartsWith("Precision".ToUpper) Or sBracketedField.ToUpper.StartsWith("Count".ToUpper) Then
            Dim precisionForm As New frmSelectCustomPrecision(sBracketedField)
            With precisionForm
              If (.ShowDialog(HostApplication) = DialogResult.OK) Then
                ' Replace changes every copy of the token, so a token that appears several times
                ' is prompted for only once.
                RawTextString = RawTextString.Replace(LeftBracket + sBracketedField + RightBracket, precisionForm.GetFieldPrecision.ToString)
              Else
                Return String.Empty
              End If
            End With
          ElseIf sBracketedField.ToUpper.StartsWith("Opportunity Name".ToUpper) Then
            Dim sForm As New frmSelectValue(HostFramework, sBracketedField)
            With sForm
              If (.ShowDialog(HostApplication) = DialogResult.OK) Then
                RawTextString = RawTextString.Replace(LeftBracket + sBracketedField + RightBracket, sForm.GetOpportunityName.ToString)
              Else
                Return String.Empty
              End If
            End With

          ElseIf sBracketedField.ToUpper.StartsWith("Opportunity Stage".ToUpper) Then
            Dim sForm As New frmSelectValue(HostFramework, sBracketedField)
            With sForm
              If (.ShowDialog(HostApplication) = DialogResult.OK) Then
                RawTextString = RawTextString.Replace(LeftBracket + sBracketedField + RightBracket, sForm.GetOpportunityStage().ToString)
              Else
                Return String.Empty
              End If
            End With

          ElseIf sBracketedField.ToUpper.StartsWith("ProductName".ToUpper) Then
            Dim sForm As New frmSelectValue(HostFramework, sBracketedField)
            With sForm
              If (.ShowDialog(HostApplication) = DialogResult.OK) Then
                RawTextString = RawTextString.Replace(LeftBracket + sBracketedField + RightBracket, sForm.GetProductName.ToString)
              Else
                Return String.Empty
              End If
            End With
          ElseIf sBracketedField.ToUpper.StartsWith("ProductDescription".ToUpper) Then
            Dim sForm As New frmSelectValue(HostFramework, sBracketedField)
            With sForm
              If (.ShowDialog(HostApplication) = DialogResult.OK) Then
                ' One dialog here fills several tokens: the description token itself plus the
                ' fixed tokens quantity, cost, price, discount and edit?. Those fixed tokens are
                ' matched case-sensitively and are replaced only if they are present in the text.
                RawTextString = RawTextString.Replace(LeftBracket + sBracketedField + RightBracket, sForm.GetProductName.ToString)
                RawTextString = RawTextString.Replace(LeftBracket + "quantity" + RightBracket, sForm.GetProductQuantity.ToString)
                RawTextString = RawTextString.Replace(LeftBracket + "cost" + RightBracket, sForm.GetProductCost.ToString)
                RawTextString = RawTextString.Replace(LeftBracket + "price" + RightBracket, sForm.GetProductPrice.ToString)
                RawTextString = RawTextString.Replace(LeftBracket + "discount" + RightBracket, sForm.GetProductDiscount.ToString)
                ' The edit value is lowercased, so a value whose ToString gives "True" is written
                ' as "true".
                RawTextString = RawTextString.Replace(LeftBracket + "edit?" + RightBracket, sForm.GetProductOpenEdit.ToString.ToLower)

              Else
                Return String.Empty
              End If
            End With
          ElseIf sBracketedField.ToUpper.StartsWith("ControlName".ToUpper) Then

            Dim sForm As New FrmSelectControl(HostApplication, Entityname, Comps, Ctrl)
            With sForm
              If (.ShowDialog() = DialogResult.OK) Then
                ' After the control name is inserted, the entity check below rewrites every
                ' "this.Form," anywhere in the text to "App,", not just the part that was
                ' inserted.
                RawTextString = RawTextString.Replace(LeftBracket + sBracketedField + RightBracket, sForm.GetControlName)

                'bug 1651 in entity forms this reference needs to be changed
                If Entityname.ToUpper = "CONTACT" Or Entityname.ToUpper = "COMPANY" Or Entityname.ToUpper = "GROUP" Or Entityname.ToUpper = "OPPORTUNITY" Then
                  RawTextString = RawTextString.Replace("this.Form,", "App,")
                End If
              Else
                Return String.Empty
              End If
            End With

          Else
            ' The field type follows the token prefix; any token that matches none of the known
            ' prefixes is treated as Character.
            If sBracketedField.ToUpper.StartsWith("NumberField".ToUpper) Then
              fdt = Act.Framework.Database.FieldDataType.Number
            ElseIf sBracketedField.ToUpper.StartsWith("CharacterField".ToUpper) Then
              fdt = Act.Framework.Database.FieldDataType.Character
            ElseIf sBracketedField.ToUpper.StartsWith("DateField".ToUpper) Then
              fdt = Act.Framework.Database.FieldDataType.Date
            Else
              fdt = Act.Framework.Database.FieldDataType.Character
            End If
            Dim dfae As New wzdSelectCustomField(HostFramework, Preferences, ACTData.ACTTableName.Current, Act.Framework.Database.FieldDataType.Character, Entityname.ToUpper)
            With dfae
              If (.ShowDialog(HostApplication) = DialogResult.OK) Then
                ' Only the four built-in entities get the "TBL_" prefix. For example, entity
                ' "contact" with field "Email" gives "[TBL_CONTACT.Email]", while entity
                ' "Projects" with field "Status" gives "[PROJECTS.Status]".
                Dim sPrefix As String = ""
                Select Case Entityname.ToUpper()
                  Case "CONTACT", "COMPANY", "GROUP", "OPPORTUNITY"
                    sPrefix = "TBL_"
                  Case Else
                    'do nothing
                End Select

                Select Case fdt
                  Case Act.Framework.Database.FieldDataType.DateAndTime, Act.Framework.Database.FieldDataType.Date
                    ' Date fields are written as DateTime.Parse("[TBL_CONTACT.Birthday]"), so the
                    ' field reference sits inside a string literal that is parsed at run time.
                    RawTextString = RawTextString.Replace(LeftBracket + sBracketedField + RightBracket, "DateTime.Parse(" + """" + "[" + sPrefix + Entityname.ToUpper & "." & .GetFieldName + "]" + """" + ")")
                  Case Else
                    RawTextString = RawTextString.Replace(LeftBracket + sBracketedField + RightBracket, "[" + sPrefix + Entityname.ToUpper & "." & .GetFieldName + "]")
                End Select

              Else
                Return String.Empty
              End If
            End With


          End If
        Else
          Exit While
        End If
      End While
      Return RawTextString
    Catch ex As Exception
      LogError.Write(ex, "MergeStringUsingBrackets")
    End Try
    Return String.Empty
  End Function

  ''' <summary>
  ''' Text goes into the editor through the clipboard, so whatever the user had on the clipboard is
  ''' replaced by sScriptText. The paste happens at the caret before the search for sTextToHighlight
  ''' runs.
  ''' </summary>
  Public Sub InsertScript(ByVal sScriptText As String, ByVal sTextToHighlight As String)
    Try
      Dim SelectedPosition As DocumentPosition = RichEditScript.Document.CaretPosition

      Clipboard.SetText(sScriptText)
      RichEditScript.Document.Paste()
      RichEditScript.Document.FindAll(sTextToHighlight, SearchOptions.None)
    Catch ex As Exception
      LogError.Write(ex, "InsertScript")
    End Try

  End Sub

  ''' <summary>
  ''' Pastes the string exactly as given, without the bracket or Parse wrapping that the field
  ''' helpers add.
  ''' </summary>
  Public Sub InsertString(ByVal str As String)

    Try
      Dim SelectedPosition As DocumentPosition = RichEditScript.Document.CaretPosition
      Clipboard.SetText(str)
      RichEditScript.Document.Paste()
    Catch ex As Exception
      LogError.Write(ex, "InsertField")
    End Try

  End Sub

  ''' <summary>
  ''' Outside automation mode the field is wrapped in brackets, so "TBL_CONTACT.Email" is pasted as
  ''' "[TBL_CONTACT.Email]", which is the bracketed field form the preview error message refers to.
  ''' In automation mode the text is pasted unchanged.
  ''' </summary>
  Public Sub InsertField(ByVal sFieldText As String, ByVal sFieldName As String)

    Try
      Dim SelectedPosition As DocumentPosition = RichEditScript.Document.CaretPosition
      If Me.Automation Then
        Clipboard.SetText(sFieldText)
      Else
        Clipboard.SetText("[" + sFieldText + "]")
      End If

      RichEditScript.Document.Paste()

    Catch ex As Exception
      LogError.Write(ex, "InsertField")
    End Try

  End Sub

  Public Sub InsertFieldDate(ByVal sFieldText As String, ByVal sFieldName As String)

    Try
      Dim SelectedPosition As DocumentPosition = RichEditScript.Document.CaretPosition
      ' The language preference picks the date syntax: "C#" gives DateTime.Parse and any other
      ' value gives Date.Parse. The Automation check applies only in the C# branch; the other
      ' branch always wraps the field.
      If Preferences.GetValue("MathFormula.Language") = "C#" Then
        If Me.Automation Then
          Clipboard.SetText(sFieldText)
        Else
          Clipboard.SetText("DateTime.Parse(" + """" + "[" + sFieldText + "]" + """" + ")")
        End If

        RichEditScript.Document.Paste()
      Else
        ' Example: "TBL_CONTACT.Birthday" is pasted as Date.Parse("[TBL_CONTACT.Birthday]").
        Clipboard.SetText("Date.Parse(" + """" + "[" + sFieldText + "]" + """" + ")")
        RichEditScript.Document.Paste()
      End If
    Catch ex As Exception
      LogError.Write(ex, "InsertField")
    End Try

  End Sub

  ''' <summary>
  ''' Reads previewMode but never changes it, so the caller must set it before calling. False
  ''' restores the saved original script; True saves the current text and shows the merged result
  ''' instead.
  ''' </summary>
  Private Sub TogglePreview(ByVal istest As Boolean)
    Try
      If previewMode = False Then
        ' The saved copy is cleared after it is restored. Line numbers are then redrawn because
        ' the editor text has been replaced.
        RichEditScript.Text = previewOrigScript
        previewOrigScript = String.Empty
        SetLineNumbers()
      Else
        ' The original is saved before merging, so the next toggle can restore it even if the
        ' merge result is empty or the merge throws.
        previewOrigScript = RichEditScript.Text
        Dim result As String = GetScriptMerged()
        ' An exception during the merge is passed on to the Catch below, which shows its message;
        ' in VB Nothing = String.Empty is True, so this message also covers a Nothing result.
        If result = String.Empty Then
          MessageBox.Show("One of the fields ( in brackets [] ) was not found in the ACT tables.", "Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        ' An empty result still replaces the editor text, so the pane stays blank until preview is
        ' toggled off.
        RichEditScript.Text = result

      End If
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub

#End Region


#Region "Script"


  ''' <summary>
  ''' Merges the current record's data into the script pane text. Any exception is passed to the caller.
  ''' </summary>
  Private Function GetScriptMerged() As String
    Dim customEntityItem As CustomSubEntityGallanex = Nothing
    Dim customEntityItemManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

    Dim ProductItemManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct) = Nothing
    Dim ProductItem As Act.Framework.Opportunities.OpportunityProduct = Nothing
    ' These are separate If blocks rather than ElseIf, so if DataEntryForm matches more than one
    ' of the types, the last match sets the variables. The product form fills ProductItem and
    ' ProductItemManager and leaves the custom entity item Nothing.
    If Not Me.DataEntryForm Is Nothing Then
      If TypeOf Me.DataEntryForm Is Gallanex.Common.Classes.frmSubEntityItemEditGallanex Then
        customEntityItem = CType(Me.DataEntryForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanex).GetEntityItem()
        customEntityItemManager = CType(Me.DataEntryForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanex).GetEntityManager()
      End If
      If TypeOf Me.DataEntryForm Is Gallanex.Common.Classes.frmSubEntityItemEditGallanexActivities Then
        customEntityItem = CType(Me.DataEntryForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanexActivities).GetEntityItem()
        customEntityItemManager = CType(Me.DataEntryForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanexActivities).GetEntityManager()
      End If
      If TypeOf Me.DataEntryForm Is Gallanex.Common.Classes.frmSubEntityItemEditGallanexProducts Then
        ProductItem = CType(Me.DataEntryForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanexProducts).GetEntityItem()
        ProductItemManager = HostFramework.Products.OpportunityProductManager
      End If
    Else
      ' With no data-entry form, only the manager is looked up by entity name, and
      ' customEntityItem stays Nothing.
      customEntityItemManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, Me.Entityname)
    End If
    Dim ent As ACTData.ACTTableName = ACTData.ACTTableName.Current
    Dim sTempWhere As String
    ' Only the four built-in entity names map to their own tables. "TOOLKITEXTENDED_ACTV" and
    ' every other name fall back to Current.
    Select Case Entityname.ToUpper()
      Case "CONTACT"
        ent = ACTData.ACTTableName.TBL_CONTACT
      Case "COMPANY"
        ent = ACTData.ACTTableName.TBL_COMPANY
      Case "GROUP"
        ent = ACTData.ACTTableName.TBL_GROUP
      Case "OPPORTUNITY"
        ent = ACTData.ACTTableName.TBL_OPPORTUNITY
      Case "TOOLKITEXTENDED_ACTV"
        ent = ACTData.ACTTableName.Current 'custom
      Case Else
        ent = ACTData.ACTTableName.Current 'custom

    End Select

    ' The current contact, company, group and opportunity from the application state are always
    ' passed, whatever entity this editor is for.
    sTempWhere = CStr(Gallanex.Common.Classes.Math.GetExpression(Me.HostApplication, Me.HostFramework, RichEditScript.Text, customEntityItem, customEntityItemManager, ProductItemManager, Me.HostApplication.ApplicationState.CurrentContact, Me.HostApplication.ApplicationState.CurrentCompany, Me.HostApplication.ApplicationState.CurrentGroup, Me.HostApplication.ApplicationState.CurrentOpportunity, ProductItem, ent, Me.DataEntryForm))


    Return sTempWhere
  End Function

  ''' <summary>
  ''' Builds the same context as GetScriptMerged but reads RichEditFunctions instead of the script
  ''' pane. A change to the context rules in either function has to be mirrored in the other.
  ''' </summary>
  Private Function GetFunctionMerged() As String
    Dim customEntityItem As CustomSubEntityGallanex = Nothing
    Dim customEntityItemManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

    Dim ProductItemManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct) = Nothing
    Dim ProductItem As Act.Framework.Opportunities.OpportunityProduct = Nothing

    If Not Me.DataEntryForm Is Nothing Then
      If TypeOf Me.DataEntryForm Is Gallanex.Common.Classes.frmSubEntityItemEditGallanex Then
        customEntityItem = CType(Me.DataEntryForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanex).GetEntityItem()
        customEntityItemManager = CType(Me.DataEntryForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanex).GetEntityManager()
      End If
      If TypeOf Me.DataEntryForm Is Gallanex.Common.Classes.frmSubEntityItemEditGallanexActivities Then
        customEntityItem = CType(Me.DataEntryForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanexActivities).GetEntityItem()
        customEntityItemManager = CType(Me.DataEntryForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanexActivities).GetEntityManager()
      End If
      If TypeOf Me.DataEntryForm Is Gallanex.Common.Classes.frmSubEntityItemEditGallanexProducts Then
        ProductItem = CType(Me.DataEntryForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanexProducts).GetEntityItem()
        ProductItemManager = HostFramework.Products.OpportunityProductManager
      End If
    Else
      customEntityItemManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, Me.Entityname)
    End If
    Dim ent As ACTData.ACTTableName = ACTData.ACTTableName.Current
    Dim sTempWhere As String
    Select Case Entityname.ToUpper()
      Case "CONTACT"
        ent = ACTData.ACTTableName.TBL_CONTACT
      Case "COMPANY"
        ent = ACTData.ACTTableName.TBL_COMPANY
      Case "GROUP"
        ent = ACTData.ACTTableName.TBL_GROUP
      Case "OPPORTUNITY"
        ent = ACTData.ACTTableName.TBL_OPPORTUNITY
      Case "TOOLKITEXTENDED_ACTV"
        ent = ACTData.ACTTableName.Current 'custom
      Case Else
        ent = ACTData.ACTTableName.Current 'custom

    End Select

    sTempWhere = CStr(Gallanex.Common.Classes.Math.GetExpression(Me.HostApplication, Me.HostFramework, RichEditFunctions.Text, customEntityItem, customEntityItemManager, ProductItemManager, Me.HostApplication.ApplicationState.CurrentContact, Me.HostApplication.ApplicationState.CurrentCompany, Me.HostApplication.ApplicationState.CurrentGroup, Me.HostApplication.ApplicationState.CurrentOpportunity, ProductItem, ent, Me.DataEntryForm))


    Return sTempWhere
  End Function

  Private Sub RunTest()
    Try
      Cursor.Current = Cursors.WaitCursor
      ' Timing starts before both merges, so the reported time covers merging as well as compiling
      ' and running.
      Dim t As Date = Now

      Dim mergedScript As String = GetScriptMerged()
      Dim mergedFunction As String = GetFunctionMerged()

      Dim result As Object = Nothing
      Dim seconds As Double
      ' In automation mode the code always runs without a form, entity item or sub-entity manager.
      If Me.Automation = True Then
        Dim contact As Act.Framework.Contacts.Contact = Nothing
        Dim company As Act.Framework.Companies.Company = Nothing
        Dim group As Act.Framework.Groups.Group = Nothing
        Dim opportunity As Act.Framework.Opportunities.Opportunity = Nothing

        contact = Me.HostApplication.ApplicationState.CurrentContact
        company = Me.HostApplication.ApplicationState.CurrentCompany
        group = Me.HostApplication.ApplicationState.CurrentGroup
        opportunity = Me.HostApplication.ApplicationState.CurrentOpportunity

        Dim dyn As New CompilerDynamicCSharp(Me.HostApplication, Me.HostFramework, Me.DataEntryForm)
        result = dyn.CompileAndRunCode("C#", mergedScript, mergedFunction, Nothing, Nothing, Nothing)
      Else
        Dim dyn As New CompilerDynamicCSharp(Me.HostApplication, Me.HostFramework, Me.DataEntryForm)
        ' This ElseIf chain tests the base sub-entity form first, unlike the separate If blocks in
        ' the merge functions, so a form that matches several types takes only the first branch.
        If Not Me.DataEntryForm Is Nothing Then
          If TypeOf Me.DataEntryForm Is Gallanex.Common.Classes.frmSubEntityItemEditGallanex Then
            ' The manager is cast to a CustomEntityManager to read the name of the entity it
            ' manages, which is needed to find that entity's descriptor.
            Dim managedEntityName As String = CType(CType(Me.DataEntryForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanex).GetEntityManager(), Act.Framework.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex)).ManagedEntity.Name
            Dim customEntityProductDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
            Dim CustomEntitySubItemManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity) = Nothing
            ' The name is uppercased before "CUSTOM " is removed, so "Custom Projects" becomes
            ' "PROJECTS". If no descriptor is found, the sub-item manager stays Nothing and is
            ' passed on as such.
            customEntityProductDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, managedEntityName.ToUpper.Replace("CUSTOM ", ""))
            If Not customEntityProductDescriptor Is Nothing Then
              CustomEntitySubItemManager = HostFramework.CustomEntities.GetSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity)(customEntityProductDescriptor)
            End If
            Dim customEntityItem As CustomSubEntityGallanex = CType(Me.DataEntryForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanex).GetEntityItem()
            result = dyn.CompileAndRunCode("C#", mergedScript, mergedFunction, Me.DataEntryForm, customEntityItem, CustomEntitySubItemManager)
          ElseIf TypeOf Me.DataEntryForm Is Gallanex.Common.Classes.frmSubEntityItemEditGallanexProducts Then
            result = dyn.CompileAndRunCode("C#", mergedScript, mergedFunction, Me.DataEntryForm, Nothing, Nothing)
          ElseIf TypeOf Me.DataEntryForm Is Gallanex.Common.Classes.frmSubEntityItemEditGallanexActivities Then
            Dim managedEntityName As String = ""
            ' Activity forms may have no entity manager. In that case the name stays empty and the
            ' descriptor lookup runs with an empty name.
            If Not CType(Me.DataEntryForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanexActivities).GetEntityManager() Is Nothing Then
              managedEntityName = CType(CType(Me.DataEntryForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanexActivities).GetEntityManager(), Act.Framework.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex)).ManagedEntity.Name
            End If
            Dim customEntityProductDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
            Dim CustomEntitySubItemManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity) = Nothing
            customEntityProductDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, managedEntityName.ToUpper.Replace("CUSTOM ", ""))
            If Not customEntityProductDescriptor Is Nothing Then
              CustomEntitySubItemManager = HostFramework.CustomEntities.GetSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity)(customEntityProductDescriptor)
            End If
            Dim activity As Act.Framework.Activities.Activity = CType(Me.DataEntryForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanexActivities).GetActivity()
            Dim customEntityItem As CustomSubEntityGallanex = CType(Me.DataEntryForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanexActivities).GetEntityItem()
            ' Activity forms use a separate entry point that also receives the Activity taken from
            ' the form.
            result = dyn.CompileAndRunCodeActivity("C#", mergedScript, mergedFunction, Me.DataEntryForm, customEntityItem, CustomEntitySubItemManager, activity)
          Else
            result = dyn.CompileAndRunCode("C#", mergedScript, mergedFunction, Nothing, Nothing, Nothing)
          End If
        Else
          result = dyn.CompileAndRunCode("C#", mergedScript, mergedFunction, Nothing, Nothing, Nothing)
        End If
      End If
      ' Elapsed time is rounded to 8 decimal places for display. A Nothing result still counts as
      ' a pass, just without a returned value.
      seconds = Now.Subtract(t).TotalSeconds
      Cursor.Current = Cursors.Default
      Application.DoEvents()
      If Not (result Is Nothing) Then
        MessageBox.Show("Script test passed. " & vbCr & vbCr & "ellpsed time: " & System.Math.Round(seconds, 8).ToString() & vbCr & vbCr & "returned = " + result.ToString(), "Test", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Else
        MessageBox.Show("Script test passed. " & vbCr & vbCr & "ellpsed time: " & System.Math.Round(seconds, 8).ToString(), "Test", MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If
    Catch ex As Exception
      ' Assembly or file load failures are told apart only by the start of the exception message.
      ' They open the error form, and if the user confirms it, the language preference is set to
      ' C#.
      If (ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file")) Then
        Using errorform As New Gallanex.Common.Utilities.frmErrorVB(ex, "uibtnTest_Click")
          errorform.TopMost = True
          If (errorform.ShowDialog(HostApplication) = DialogResult.OK) Then
            Preferences.SetValue("MathFormula.Language", "C#")
          End If
        End Using
      Else
        ' This exact message is shown as information rather than as an error, together with advice
        ' to run the script from a custom record.
        If ex.Message = "No Errors On Compile." Then
          MessageBox.Show(ex.Message + vbCr + vbCr + "Please run the script from the custom record to run a complete test.", "Test", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
          ' When there is an inner exception, its message is shown first and is followed by the
          ' outer message.
          If Not ex.InnerException Is Nothing Then
            MessageBox.Show(ex.InnerException.Message + vbCr + vbCr + ex.Message, "Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
          Else
            ' Trimming to the second "Line:" marker is wrapped in its own Try, so if trimming
            ' fails the full message is shown instead.
            Try
              MessageBox.Show(GetUpToSecondLineMarker(ex.Message), "Test", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Catch ex2 As Exception
              MessageBox.Show(ex.Message, "Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

          End If

        End If
      End If
    End Try

  End Sub

  ''' <summary>
  ''' Keeps only the first line-tagged error. For example, "Error Line: 3 x Line: 7 y" becomes
  ''' "Error Line: 3 x", because the second search starts one character past the first marker and so
  ''' cannot match that marker again.
  ''' </summary>
  Private Function GetUpToSecondLineMarker(input As String) As String
    ' Check for null or empty input
    If String.IsNullOrEmpty(input) Then Return input

    ' Find the first occurrence of "Line:"
    Dim firstMarkerIndex As Integer = input.IndexOf("Line:")

    ' If the first marker isn't found, return the original string
    If firstMarkerIndex = -1 Then Return input

    ' Find the second occurrence of "Line:"
    Dim secondMarkerIndex As Integer = input.IndexOf("Line:", firstMarkerIndex + 1)

    ' If the second marker isn't found, return the original string
    If secondMarkerIndex = -1 Then Return input

    ' Return the substring up to the second marker
    Return input.Substring(0, secondMarkerIndex).TrimEnd()
  End Function

#End Region

End Class
