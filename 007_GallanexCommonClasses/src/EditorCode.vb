' A form for editing a code snippet in a syntax-highlighting rich text box, test-running it
' through a dynamic VB compiler, or replacing it with one of two canned samples. The constructor
' stores the target control, the property name, the current value and the host application and
' framework. It then docks the editor into PanelCode and loads the current value as RTF. GetCode
' hands back the edited plain text, and IsCanceled is set only by Button2. Both sample buttons
' overwrite whatever is in the editor.
Imports Act.Shared
Imports Act.Framework
Imports Act.UI
Imports Act.Framework.Activities
Imports Gallanex.Common.Utilities

Imports Gallanex.Common.Classes.SyntaxHighlighter

Public Class EditorCode
  ''' <summary>
  ''' Becomes True only in the Button2 handler, so it stays False if the form is closed any other
  ''' way.
  ''' </summary>
  Public IsCanceled As Boolean = False
  Private Control As Object = Nothing
  Private CurrentValue As Object
  Private PropertyName As String
  ''' <summary>
  ''' Created with the form but not shown until the constructor adds it to PanelCode and docks it.
  ''' </summary>
  Private RTFCodeEdit As New Gallanex.Common.Classes.SyntaxHighlighter.SyntaxRichTextBox
  ''' <summary>
  ''' The host objects are passed to the compiler on a test run, and the generated samples reference
  ''' HostFramework by name.
  ''' </summary>
  Friend HostApplication As ActApplication
  Friend HostFramework As ActFramework
  Public Sub New(ByVal cControl As Object, _
                    ByVal PropertyName As String, _
                    ByVal CurrentValue As Object, _
                    ByVal HostApplication As ActApplication, _
                    ByVal HostFramework As ActFramework)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    ' Add any initialization after the InitializeComponent() call.
    Control = cControl
    Me.CurrentValue = CurrentValue
    Me.PropertyName = PropertyName

    Me.HostApplication = HostApplication
    Me.HostFramework = HostFramework
    Me.PanelCode.Controls.Add(Me.RTFCodeEdit)
    ' A fixed-width font keeps indented code columns aligned.
    RTFCodeEdit.Font = New Font("Courier New", 10, FontStyle.Regular, GraphicsUnit.Point, CType(204, Byte))
    RTFCodeEdit.Dock = DockStyle.Fill
    RTFCodeEdit.BringToFront()
    RTFCodeEdit.Visible = True

    ' Loading through RTFText keeps any formatting in the stored value, while GetCode reads Text,
    ' so formatting is dropped on the way out.
    RTFCodeEdit.RTFText = CurrentValue


  End Sub

  Function GetCode() As String
    Try
      ' Returns the unformatted text; if reading it throws, the error is logged and an empty
      ' string is returned.
      Return RTFCodeEdit.Text
    Catch ex As Exception
      LogError.Write(ex, "EditorCode:GetCode")
    End Try
    Return String.Empty
  End Function

  Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
    IsCanceled = True
    Me.Close()
  End Sub

  Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click


    Try
      Dim cCompiler As New Gallanex.Common.Utilities.CompilerDynamicVB(HostApplication, HostFramework)
      cCompiler = New Gallanex.Common.Utilities.CompilerDynamicVB(HostApplication, HostFramework, Me.FindForm)
      ' Compiles and runs the editor's current text with this form as owner. Any exception is
      ' shown in a message box and logged, so a failed test leaves the form open with the code
      ' intact.
      cCompiler.Run(Me.RTFCodeEdit.Text, False, Me.FindForm)
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Gallanex.Common.Utilities.LogError.Write(ex, "Test Code")
    End Try


  End Sub

  Private Sub uiBtnCreateActivity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCreateActivity.Click
    Dim SB As System.Text.StringBuilder
    SB = GenerateCannedRoutineString()
    ' Replaces the editor contents entirely; nothing typed before is kept.
    Me.RTFCodeEdit.Text = SB.ToString()
  End Sub
  ''' <summary>
  ''' Builds a sample that sets a date to today and fetches an activity type from HostFramework. It
  ''' then calls NewActivity with placeholder regarding text. The text is only assembled here and is
  ''' never compiled or run.
  ''' </summary>
  Private Function GenerateCannedRoutineString() As System.Text.StringBuilder
    Try
      Dim SB As New System.Text.StringBuilder

      SB.Append("'--------------------------------" + ControlChars.NewLine)
      SB.Append("' Create the default date the" + ControlChars.NewLine)
      SB.Append("' activity will be scheduled on" + ControlChars.NewLine)
      SB.Append("'--------------------------------" + ControlChars.NewLine)
      SB.Append("Dim DateValue As Date = Microsoft.VisualBasic.DateAndTime.Now.Date" + ControlChars.NewLine)
      SB.Append(ControlChars.NewLine)
      SB.Append("'--------------------------------" + ControlChars.NewLine)
      SB.Append("' Create an Activity type of TO-DO" + ControlChars.NewLine)
      SB.Append("'--------------------------------" + ControlChars.NewLine)
      SB.Append("Dim aActivityType As ACT.Framework.Activities.ActivityType = HostFramework.Activities.GetActivityType(2)" + ControlChars.NewLine)
      SB.Append(ControlChars.NewLine)
      SB.Append("'--------------------------------" + ControlChars.NewLine)
      SB.Append("' Create the New Activity " + ControlChars.NewLine)
      SB.Append("'--------------------------------" + ControlChars.NewLine)
      SB.Append("Gallanex.Common.Classes.Activities.NewActivity(HostFramework, aActivityType, ""Regarding Text"", Gallanex.Common.Classes.Activities.EditStyle.ACT)" + ControlChars.NewLine)
      Return SB
    Catch ex As Exception
    End Try
    ' Reached only if building the text throws.
    Return Nothing
  End Function

  Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
    Dim SB As System.Text.StringBuilder
    SB = GenerateCannedRoutineFieldValue()
    Me.RTFCodeEdit.Text = SB.ToString()
  End Sub

  ''' <summary>
  ''' Builds a sample that casts SubEntityForm to the entity edit form and looks up the "Edit_date"
  ''' field descriptor through its entity manager. It then reads that field from the current item
  ''' and shows it in a message box.
  ''' </summary>
  Private Function GenerateCannedRoutineFieldValue() As System.Text.StringBuilder
    Try
      Dim SB As New System.Text.StringBuilder

      SB.Append("'--------------------------------------------------" + ControlChars.NewLine)
      SB.Append("' Get the form the user is working on" + ControlChars.NewLine)
      SB.Append("'--------------------------------------------------" + ControlChars.NewLine)
      SB.Append("Dim EntityForm as Gallanex.COmmon.Classes.frmSubEntityItemEditGallanex" + ControlChars.NewLine)
      ' Each section of the sample ends with an extra newline, so a blank line separates the
      ' sections.
      SB.Append("EntityForm  = directCast(SubEntityForm, Gallanex.COmmon.Classes.frmSubEntityItemEditGallanex)" + ControlChars.NewLine + ControlChars.NewLine)

      SB.Append("'--------------------------------------------------" + ControlChars.NewLine)
      SB.Append("' Get the field Descriptor for the SKIN field" + ControlChars.NewLine)
      SB.Append("'--------------------------------------------------" + ControlChars.NewLine)
      SB.Append("Dim cFieldDescrip As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing" + ControlChars.NewLine)
      SB.Append("cFieldDescrip  = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANY(""Edit_date"", EntityForm.GetEntityManager)" + ControlChars.NewLine + ControlChars.NewLine)

      SB.Append("'--------------------------------------------------" + ControlChars.NewLine)
      SB.Append("' Get the value from the current entity Item" + ControlChars.NewLine)
      SB.Append("' based on the field descriptor for SKIN" + ControlChars.NewLine)
      SB.Append("'--------------------------------------------------" + ControlChars.NewLine)
      SB.Append("Dim StringValue as string = string.empty" + ControlChars.NewLine)
      SB.Append("StringValue = cFieldDescrip.getValue(EntityForm.GetEntityItem)" + ControlChars.NewLine + ControlChars.NewLine)

      SB.Append("'--------------------------------------------------" + ControlChars.NewLine)
      SB.Append("' Show the value of SKINS in the User Interface" + ControlChars.NewLine)
      SB.Append("'--------------------------------------------------" + ControlChars.NewLine)
      SB.Append("Return MessageBox.Show(""This record was last edited at:   "" + StringValue ,""Hello World"", MessageBoxButtons.OK,MessageBoxIcon.Asterisk )" + ControlChars.NewLine)
      Return SB
    Catch ex As Exception
    End Try
    ' Reached only if building the text throws.
    Return Nothing

  End Function


End Class
