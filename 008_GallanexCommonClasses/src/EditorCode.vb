' A dialog for editing a VB script. It loads a stored value into a syntax-highlighting rich text
' box, can replace the editor contents with one of two canned sample scripts, and can test-run the
' current text through Utilities.CompilerDynamicVB. Callers build it with the value and the host
' application and framework objects, show it, then check IsCanceled before reading the edited text
' through GetCode. The host objects given to the constructor are passed on to the dynamic compiler
' whenever the user tests the script.
Imports System.Windows.Forms

Public Class EditorCode

#Region " Private Vars "

    ''' <summary>
    ''' Only the cancel button sets this, so a dialog closed any other way reports False.
    ''' </summary>
    Public IsCanceled As Boolean = False
    Private Control As Object = Nothing
    Private CurrentValue As Object
    Private PropertyName As String
    ''' <summary>
    ''' Created with the form but invisible until the constructor adds it to PanelCode.
    ''' </summary>
    Private RTFCodeEdit As New SyntaxHighlighter.SyntaxRichTextBox
    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework

#End Region

#Region " Constructor "

    Public Sub New(ByVal cControl As Object, ByVal PropertyName As String, ByVal CurrentValue As Object, ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework)
        ' Must run before the editor is added, because PanelCode is created by the designer code.
        Me.InitializeComponent()

        Control = cControl
        Me.CurrentValue = CurrentValue
        Me.PropertyName = PropertyName
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        '--------------------------
        ' Set up control
        '--------------------------
        PanelCode.Controls.Add(RTFCodeEdit)
        RTFCodeEdit.Font = New Font("Courier New", 10, FontStyle.Regular, GraphicsUnit.Point, CType(204, Byte))
        RTFCodeEdit.Dock = System.Windows.Forms.DockStyle.Fill
        ' Docking is resolved in z-order, so bringing the filled editor to the front keeps other
        ' panel children from taking space out of its area.
        RTFCodeEdit.BringToFront()
        RTFCodeEdit.Visible = True
        ' CStr turns a Nothing value into an empty string. The value is loaded through RTFText,
        ' while GetCode reads Text, so callers get the text back without its formatting.
        RTFCodeEdit.RTFText = CStr(CurrentValue)
    End Sub

#End Region

#Region " Functions "

    ''' <summary>
    ''' Returns the editor's current text. If reading it throws, the error is logged and an empty
    ''' string is returned, so callers cannot tell a failure from an empty script.
    ''' </summary>
    Public Function GetCode() As String
        Try
            Return RTFCodeEdit.Text
        Catch ex As Exception
            Utilities.LogError.Write(ex, "EditorCode:GetCode")
        End Try
        Return String.Empty
    End Function

#End Region

#Region " Button Click "

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The flag is set before Close so that, once the dialog returns, the caller already sees
        ' the cancellation.
        IsCanceled = True
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            ' The compiler is given the same host objects as this dialog, plus the form containing
            ' the editor, so the test run has the same context as a real run.
            Dim cDynamic As Utilities.CompilerDynamicVB = New Utilities.CompilerDynamicVB(HostApplication, HostFramework, Me.FindForm)

            ' Compiles and runs the unsaved editor text as-is. Compile or runtime exceptions are
            ' shown to the user and logged under "Test Code" rather than closing the dialog.
            cDynamic.CompileAndRunCode("VB", RTFCodeEdit.Text, Me.FindForm(), Nothing)

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Utilities.LogError.Write(ex, "Test Code")
        End Try
    End Sub

#End Region

#Region " Create Activity "

    Private Sub uiBtnCreateActivity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCreateActivity.Click
        ' Replaces the whole editor contents, so anything the user typed is discarded.
        Dim cString As Text.StringBuilder = GenerateCannedRoutineString()

        ' Set text in text box
        RTFCodeEdit.Text = cString.ToString
    End Sub

    ''' <summary>
    ''' Builds the script one line at a time, each line ending in vbCrLf. The generated code refers
    ''' to HostFramework by name, so it only compiles where the run context supplies that
    ''' identifier.
    ''' </summary>
    Private Function GenerateCannedRoutineString() As Text.StringBuilder

        Try
            Dim cString As New System.Text.StringBuilder

            '--------------------------------
            ' Create the default date the
            ' activity will be scheduled on
            '--------------------------------
            cString.Append("'--------------------------------" & vbCrLf)
            cString.Append("' Create the default date the" & vbCrLf)
            cString.Append("' activity will be scheduled on" & vbCrLf)
            cString.Append("'--------------------------------" & vbCrLf)
            cString.Append("Dim DateValue As Date = Microsoft.VisualBasic.DateAndTime.Now.Date" & vbCrLf)
            cString.Append(vbCrLf)

            '--------------------------------
            ' Create an Activity type of TO-DO
            '--------------------------------
            cString.Append("'--------------------------------" & vbCrLf)
            cString.Append("' Create an Activity type of TO-DO" & vbCrLf)
            cString.Append("'--------------------------------" & vbCrLf)
            cString.Append("Dim aActivityType As ACT.Framework.Activities.ActivityType = HostFramework.Activities.GetActivityType(2)" & vbCrLf)
            cString.Append(vbCrLf)

            '--------------------------------
            ' Create the New Activity 
            '--------------------------------
            cString.Append("'--------------------------------" & vbCrLf)
            cString.Append("' Create the New Activity " & vbCrLf)
            cString.Append("'--------------------------------" & vbCrLf)
            ' Doubled quotes in the literal become ordinary quotes in the generated script, so the
            ' script passes the string Regarding Text.
            cString.Append("Gallanex.Common.Classes.Activities.NewActivity(HostFramework, aActivityType, ""Regarding Text"", Gallanex.Common.Classes.Activities.EditStyle.ACT)" & vbCrLf)

            Return cString

        Catch ex As Exception
        End Try
        Return Nothing

    End Function

#End Region

#Region " Show Field Value "

    ''' <summary>
    ''' Like the create-activity button, this overwrites the editor with the generated sample.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim cString As System.Text.StringBuilder = GenerateCannedRoutineFieldValue()

        ' Set text in text box
        RTFCodeEdit.Text = cString.ToString
    End Sub

    ''' <summary>
    ''' Generates a sample that casts SubEntityForm to the entity edit form, looks up the field
    ''' named Edit_date through that form's entity manager, reads its value for the current entity
    ''' item, and shows it. SubEntityForm must be supplied by whatever context runs the script.
    ''' </summary>
    Private Function GenerateCannedRoutineFieldValue() As Text.StringBuilder

        Try
            Dim cString As New System.Text.StringBuilder

            '--------------------------------------------------
            ' Get the form the user is working on
            '--------------------------------------------------
            cString.Append("'--------------------------------------------------" & vbCrLf)
            cString.Append("' Get the form the user is working on" & vbCrLf)
            cString.Append("'--------------------------------------------------" & vbCrLf)
            cString.Append("Dim EntityForm as Gallanex.COmmon.Classes.frmSubEntityItemEditGallanex" & vbCrLf)
            ' DirectCast throws InvalidCastException when the script runs against any form that is
            ' not frmSubEntityItemEditGallanex.
            cString.Append("EntityForm  = directCast(SubEntityForm, Gallanex.COmmon.Classes.frmSubEntityItemEditGallanex)" & vbCrLf & vbCrLf)

            '--------------------------------------------------
            ' Get the field Descriptor for the SKIN field
            '--------------------------------------------------
            cString.Append("'--------------------------------------------------" & vbCrLf)
            cString.Append("' Get the field Descriptor for the SKIN field" & vbCrLf)
            cString.Append("'--------------------------------------------------" & vbCrLf)
            cString.Append("Dim cFieldDescrip As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing" & vbCrLf)
            cString.Append("cFieldDescrip  = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANY(""Edit_date"", EntityForm.GetEntityManager)" & vbCrLf & vbCrLf)

            '--------------------------------------------------
            ' Get the value from the current entity Item
            ' based on the field descriptor for SKIN
            '--------------------------------------------------
            cString.Append("'--------------------------------------------------" & vbCrLf)
            cString.Append("' Get the value from the current entity Item" & vbCrLf)
            cString.Append("' based on the field descriptor for SKIN" & vbCrLf)
            cString.Append("'--------------------------------------------------" & vbCrLf)
            cString.Append("Dim StringValue as string = string.empty" & vbCrLf)
            cString.Append("StringValue = cFieldDescrip.getValue(EntityForm.GetEntityItem)" & vbCrLf & vbCrLf)

            '--------------------------------------------------
            ' Show the value of SKINS in the User Interface
            '--------------------------------------------------
            cString.Append("'--------------------------------------------------" & vbCrLf)
            cString.Append("' Show the value of SKINS in the User Interface" & vbCrLf)
            cString.Append("'--------------------------------------------------" & vbCrLf)
            ' The script ends with a Return of the MessageBox result, so it only compiles where
            ' the run context wraps the script in a body that returns a value.
            cString.Append("Return MessageBox.Show(""This record was last edited at:   "" + StringValue ,""Hello World"", MessageBoxButtons.OK,MessageBoxIcon.Asterisk )" & vbCrLf)

            Return cString

        Catch ex As Exception
        End Try
        Return Nothing

    End Function

#End Region

End Class
