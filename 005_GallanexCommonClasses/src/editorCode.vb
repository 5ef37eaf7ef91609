' A form for viewing and editing a code snippet in a syntax-highlighting rich text box. The box is
' seeded with the value passed to the constructor, and GetCode hands back the edited plain text.
' The constructor stores the host context, docks the editor into PanelCode and then tries to load
' preferences from a folder under the user's Documents and from the workgroup path. Two buttons
' overwrite the editor with canned sample routines, written in VB or C# depending on the
' "MathFormula.Language" preference. A caller can read the public IsCanceled flag and GetCode
' after the form closes.
Imports System.Text
Imports Gallanex.Common.classes.SyntaxHighlighter

Public Class EditorCode
    ''' <summary>
    ''' Only the Button2 handler sets this to True, so it stays False when the form is closed any
    ''' other way.
    ''' </summary>
    Public IsCanceled As Boolean = False
    Private Control As Object = Nothing
    Private CurrentValue As Object
    Private PropertyName As String
    Private RTFCodeEdit As New SyntaxRichTextBox
    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As ACT.Framework.ACTFramework
    ''' <summary>
    ''' Stays Nothing if loading fails in the constructor, which makes both canned-routine
    ''' generators fall into their Catch blocks.
    ''' </summary>
    Private Preferences As Preferences_Impact
    Public Sub New(ByVal cControl As Object, ByVal PropertyName As String, ByVal CurrentValue As Object, ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework)
        InitializeComponent()
        Control = cControl
        Me.CurrentValue = CurrentValue
        Me.PropertyName = PropertyName
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        ' The editor is created as a field initializer, so it already exists when the constructor
        ' adds it to the panel here.
        PanelCode.Controls.Add(RTFCodeEdit)
        RTFCodeEdit.Font = New Font("Courier New", 10, FontStyle.Regular, GraphicsUnit.Point, CType(204, Byte))
        RTFCodeEdit.Dock = DockStyle.Fill
        ' Brings the editor to the top inside the panel, and the later PanelCode.BringToFront
        ' brings the panel to the top inside the form.
        RTFCodeEdit.BringToFront()
        RTFCodeEdit.Visible = True
        ' The value is loaded through the RTFText property, while GetCode and both canned routines
        ' use Text, so the returned code is the plain text only.
        RTFCodeEdit.RTFText = CStr(CurrentValue)
        PanelCode.BringToFront()
        ' Failures are swallowed so the form still opens without preferences, but the two
        ' canned-routine buttons then leave the editor unchanged.
        Try
            Me.Preferences = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\",
                                                  Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString, Me.HostFramework.CurrentDatabase)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the editor's plain text; if reading it throws, the error is logged under
    ''' "EditorCode:GetCode" and an empty string is returned instead.
    ''' </summary>
    Public Function GetCode() As String
        Try
            Return RTFCodeEdit.Text

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "EditorCode:GetCode")

        End Try
        Return String.Empty

    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Sets the flag before closing so the caller can tell a cancel from a normal close.
        IsCanceled = True
        Me.Close()
    End Sub


    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Try

        Catch ex As Exception
            ' Every caught error is first shown in a plain message box; the branches below then
            ' add a second, more specific report.
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Missing-assembly or missing-file messages open the detailed error form, kept topmost
            ' and shown modally with the host application as owner.
            If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                Dim fError = New Gallanex.Common.Utilities.frmErrorVB(ex, "uibtnTest_Click")
                fError.TopMost = True
                fError.ShowDialog(Me.HostApplication)
            Else
                If ex.InnerException IsNot Nothing Then
                    ' When there is an inner exception, its message comes first, followed by two
                    ' carriage returns and then the outer message.
                    MessageBox.Show(ex.InnerException.Message & ControlChars.Cr & ControlChars.Cr & ex.Message, "Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show(ex.Message, "RunCode", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

            End If
        End Try

    End Sub

    Private Sub uiBtnCreateActivity_Click(sender As Object, e As EventArgs) Handles uiBtnCreateActivity.Click
        Dim sCode As StringBuilder = GenerateCannedRoutineString()
        ' A Nothing result, for example when Preferences failed to load, leaves the current editor
        ' text untouched.
        If sCode IsNot Nothing Then RTFCodeEdit.Text = sCode.ToString()
    End Sub

    Private Function GenerateCannedRoutineString() As StringBuilder
        Try
            Dim ReturnString As New StringBuilder
            ' Any setting other than exactly "C#" selects the VB template, so a missing or
            ' different value produces VB code.
            If Preferences.GetValue("MathFormula.Language") <> "C#" Then
                ReturnString.Append("'--------------------------------" & vbCrLf)
                ReturnString.Append("' Create the default date the" & vbCrLf)
                ReturnString.Append("' activity will be scheduled on" & vbCrLf)
                ReturnString.Append("'--------------------------------" & vbCrLf)
                ReturnString.Append("Dim DateValue As Date = Microsoft.VisualBasic.DateAndTime.Now.Date" & vbCrLf)
                ReturnString.Append(vbCrLf)
                ReturnString.Append("'--------------------------------" & vbCrLf)
                ReturnString.Append("' Create an Activity type of TO-DO" & vbCrLf)
                ReturnString.Append("'--------------------------------" & vbCrLf)
                ' The generated snippet refers to HostFramework by name, so it only works where
                ' the code is run with a variable of that name in scope.
                ReturnString.Append("Dim aActivityType As ACT.Framework.Activities.ActivityType = HostFramework.Activities.GetActivityType(2)" & vbCrLf)
                ReturnString.Append(vbCrLf)
                ReturnString.Append("'--------------------------------" & vbCrLf)
                ReturnString.Append("' Create the New Activity " & vbCrLf)
                ReturnString.Append("'--------------------------------" & vbCrLf)
                ReturnString.Append("Gallanex.Common.Classes.Activities.NewActivity(HostFramework, aActivityType, ""Regarding Text"", Gallanex.Common.Classes.Activities.EditStyle.ACT)" & vbCrLf)
            Else
                ReturnString.Append("// -------------------------------- " & vbCrLf)
                ReturnString.Append("// Create the default date the " & vbCrLf)
                ReturnString.Append("// activity will be scheduled on " & vbCrLf)
                ReturnString.Append("// -------------------------------- " & vbCrLf)
                ' The C# version still calls Microsoft.VisualBasic.DateAndTime, so the snippet
                ' needs that assembly referenced when it runs.
                ReturnString.Append("DateTime DateValue = Microsoft.VisualBasic.DateAndTime.Now.Date; " & vbCrLf)
                ReturnString.Append(" " & vbCrLf)
                ReturnString.Append("// -------------------------------- " & vbCrLf)
                ReturnString.Append("// Create an Activity type of TO-DO" & vbCrLf)
                ReturnString.Append("// --------------------------------" & vbCrLf)
                ReturnString.Append("ACT.Framework.Activities.ActivityType aActivityType = HostFramework.Activities.GetActivityType(2);" & vbCrLf)
                ReturnString.Append(vbCrLf)
                ReturnString.Append("// --------------------------------" & vbCrLf)
                ReturnString.Append("// Create the New Activity " & vbCrLf)
                ReturnString.Append("// --------------------------------" & vbCrLf)
                ReturnString.Append("Gallanex.Common.Classes.Activities.NewActivity(HostFramework, aActivityType, ""Regarding Text"", Gallanex.Common.Classes.Activities.EditStyle.ACT);" & vbCrLf)
            End If
            Return ReturnString

        Catch ex As Exception

        End Try

        ' Reached only when an exception was caught, such as a NullReferenceException from a
        ' Preferences that was never created.
        Return Nothing

    End Function

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim sCode As StringBuilder = GenerateCannedRoutineFieldValue()
        ' The length check matters because a "C#" preference returns an empty builder, and without
        ' the check that case would blank the editor.
        If sCode IsNot Nothing AndAlso sCode.Length > 0 Then RTFCodeEdit.Text = sCode.ToString()
    End Sub

    Private Function GenerateCannedRoutineFieldValue() As StringBuilder
        Try
            Dim ReturnString As New StringBuilder
            ' Only a VB template exists here; with "C#" the builder stays empty and is returned as
            ' is.
            If Preferences.GetValue("MathFormula.Language") <> "C#" Then
                ReturnString.Append("'--------------------------------------------------" & vbCrLf)
                ReturnString.Append("' Get the form the user is working on" & vbCrLf)
                ReturnString.Append("'--------------------------------------------------" & vbCrLf)
                ReturnString.Append("Dim EntityForm as Gallanex.COmmon.Classes.frmSubEntityItemEditGallanex" & vbCrLf)
                ' The snippet expects a SubEntityForm variable from the context it runs in and
                ' casts it to the edit form type.
                ReturnString.Append("EntityForm  = directCast(SubEntityForm, Gallanex.COmmon.Classes.frmSubEntityItemEditGallanex)" & vbCrLf & vbCrLf)
                ReturnString.Append("'--------------------------------------------------" & vbCrLf)
                ReturnString.Append("' Get the field Descriptor for the SKIN field" & vbCrLf)
                ReturnString.Append("'--------------------------------------------------" & vbCrLf)
                ReturnString.Append("Dim cFieldDescrip As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing" & vbCrLf)
                ' Despite the surrounding SKIN comments, the descriptor is looked up by the field
                ' name "Edit_date" through the form's entity manager.
                ReturnString.Append("cFieldDescrip  = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(""Edit_date"", EntityForm.GetEntityManager)" & vbCrLf & vbCrLf)
                ReturnString.Append("'--------------------------------------------------" & vbCrLf)
                ReturnString.Append("' Get the value from the current entity Item" & vbCrLf)
                ReturnString.Append("' based on the field descriptor for SKIN" & vbCrLf)
                ReturnString.Append("'--------------------------------------------------" & vbCrLf)
                ReturnString.Append("Dim StringValue as string = string.empty" & vbCrLf)
                ReturnString.Append("StringValue = cFieldDescrip.getValue(EntityForm.GetEntityItem)" & vbCrLf & vbCrLf)
                ReturnString.Append("'--------------------------------------------------" & vbCrLf)
                ReturnString.Append("' Show the value of SKINS in the User Interface" & vbCrLf)
                ReturnString.Append("'--------------------------------------------------" & vbCrLf)
                ' The snippet ends by returning the MessageBox result, so the context that runs it
                ' must accept a return value.
                ReturnString.Append("Return MessageBox.Show(""This record was last edited at:   "" + StringValue ,""Hello World"", MessageBoxButtons.OK,MessageBoxIcon.Asterisk )" & vbCrLf)
            End If

            Return ReturnString

        Catch ex As Exception

        End Try

        Return Nothing

    End Function
End Class
