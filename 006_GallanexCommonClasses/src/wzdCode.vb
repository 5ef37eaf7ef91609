' A dialog lets the user edit a code snippet for one property of a control, in a
' syntax-highlighting editor that starts with the value handed to the constructor. The constructor
' stores the control, property name, current value and host objects, places the editor inside
' PanelCode and loads a preferences store. That store's "MathFormula.Language" value later decides
' which language the two canned-snippet buttons write into the editor. The cancel button records
' cancellation in IsCanceled and closes the form, and GetCode hands back whatever text the editor
' holds.
Imports System.CodeDom.Compiler
Imports System.Reflection
Imports System.Text
Imports System.Drawing
Imports System.Windows.Forms
Imports ACT.Framework.Activities
Imports Act.Framework
Imports Act.Framework.CustomEntities
imports Act.Shared
Imports Act.DataObjects
Imports Gallanex.Common.Utilities

Public Class wzdCode
    Inherits CustomControls.FormGallanex
    ''' <summary>
    ''' Set to True only by Button2_Click; closing the form any other way leaves it False.
    ''' </summary>
    Public IsCanceled As Boolean = False
    ''' <summary>
    ''' Held as Object, so the later Control.Text read is late-bound and the object passed in must
    ''' expose a Text member at run time.
    ''' </summary>
    Dim Control As Object = Nothing
    Dim CurrentValue As Object
    Dim PropertyName As String
    ''' <summary>
    ''' Created during field initialization, before the constructor body runs, so it already exists
    ''' when the constructor adds it to PanelCode.
    ''' </summary>
    Dim RTFCodeEdit As Gallanex.Common.Classes.SyntaxHighlighter.SyntaxRichTextBox = New SyntaxHighlighter.SyntaxRichTextBox()
    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework
    Private Preferences As Preferences_Impact

    Public Sub New(ByVal cControl As Object, ByVal PropertyName As String, ByVal CurrentValue As Object, ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework)
        ' InitializeComponent must run before the body touches txtButtonText or PanelCode, because
        ' those designer controls are created there.
        MyBase.New()
        InitializeComponent()
        Me.Control = cControl
        Me.CurrentValue = CurrentValue
        Me.PropertyName = PropertyName
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.txtButtonText.Text = Control.Text

        PanelCode.Controls.Add(RTFCodeEdit)
        RTFCodeEdit.Font = New Font("Courier New", 10, FontStyle.Regular, GraphicsUnit.Point, CType(204, Byte))
        RTFCodeEdit.Dock = DockStyle.Fill
        ' Brought to the front within PanelCode so it draws over any other children the designer
        ' placed in the panel.
        RTFCodeEdit.BringToFront()
        RTFCodeEdit.Visible = True
        ' The starting value goes in through RTFText, while GetCode reads, and both canned
        ' generators write, the Text property instead.
        RTFCodeEdit.RTFText = CurrentValue
        PanelCode.BringToFront()

        Try

            ' If this throws, Preferences stays Nothing, and both canned-code generators then
            ' fall into their catch blocks and return Nothing. The folder is the preference
            ' root, then the support folder, then "Gallanex.UI.Toolkit\".
            Me.Preferences = New Preferences_Impact(GallanexEnumorators.GetPreferencePath() + "\" & Gallanex.Common.Utilities.GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), Me.HostFramework.CurrentDatabase)
        Catch ex As Exception
            ' The error is only logged and the form still opens, so everything that reads
            ' Preferences afterwards must cope with it being Nothing.
            LogError.Write(ex, "EditorCode:New")
        End Try

    End Sub

    Public Function GetCode() As String
        Try
            ' Returns the editor's Text property rather than its RTF.
            Return RTFCodeEdit.Text
        Catch ex As Exception
            LogError.Write(ex, "EditorCode:GetCode")
        End Try

        ' Reached only after a logged exception, so an empty result cannot be told apart from an
        ' editor the user emptied.
        Return String.Empty
    End Function

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.IsCanceled = True
        Me.Close()
    End Sub
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            If ex.Message.StartsWith("Could not load file or assembly") = True Or ex.Message.StartsWith("Could not find file") = True Then
                Dim frmError As New frmErrorVB(ex, "uibtnTest_Click")
                frmError.TopMost = True
                frmError.ShowDialog(HostApplication)
            Else
                If ex.InnerException IsNot Nothing Then
                    MessageBox.Show(ex.InnerException.Message & vbCr & vbCr & ex.Message, "Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show(ex.Message, "RunCode", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

            End If
        End Try
    End Sub


#Region " Basic Canned functionality "
    Private Sub uiBtnCreateActivity_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnCreateActivity.Click
        ' The generator returns Nothing when Preferences is missing or the lookup throws, and the
        ' editor text is then left unchanged.
        Dim stBuilder As StringBuilder = GenerateCannedRoutineString()
        If stBuilder IsNot Nothing Then RTFCodeEdit.Text = stBuilder.ToString
    End Sub

    Private Function GenerateCannedRoutineString() As StringBuilder
        Try
            Dim wordingBuilder As New StringBuilder

            ' Only the exact value "C#" selects the C# branch. Any other value, including
            ' an unset preference, takes the Visual Basic branch.
            If Preferences.GetValue("MathFormula.Language") <> "C#" Then
                wordingBuilder.Append("'--------------------------------" + vbCrLf)
                wordingBuilder.Append("' Create the default date the" + vbCrLf)
                wordingBuilder.Append("' activity will be scheduled on" + vbCrLf)
                wordingBuilder.Append("'--------------------------------" + vbCrLf)
                wordingBuilder.Append("Dim DateValue As Date = Microsoft.VisualBasic.DateAndTime.Now.Date" + vbCrLf)
                wordingBuilder.Append("" + vbCrLf)
                wordingBuilder.Append("'--------------------------------" + vbCrLf)
                wordingBuilder.Append("' Create an Activity type of TO-DO" + vbCrLf)
                wordingBuilder.Append("'--------------------------------" + vbCrLf)
                wordingBuilder.Append("Dim aActivityType As ACT.Framework.Activities.ActivityType = HostFramework.Activities.GetActivityType(2)" + vbCrLf)
                wordingBuilder.Append("" + vbCrLf)
                wordingBuilder.Append("'--------------------------------" + vbCrLf)
                wordingBuilder.Append("' Create the New Activity " + vbCrLf)
                wordingBuilder.Append("'--------------------------------" + vbCrLf)
                ' The emitted line names HostFramework and Common.Classes without qualification,
                ' so the snippet needs both of those names in scope wherever it is compiled.
                wordingBuilder.Append("Common.Classes.Activities.NewActivity(HostFramework, aActivityType, ""Regarding Text"", Common.Classes.Activities.EditStyle.ACT)" + vbCrLf)
            Else

                wordingBuilder.Append("// -------------------------------- " + vbCrLf)
                wordingBuilder.Append("// Create the default date the " + vbCrLf)
                wordingBuilder.Append("// activity will be scheduled on " + vbCrLf)
                wordingBuilder.Append("// -------------------------------- " + vbCrLf)
                ' Even the C# snippet calls Microsoft.VisualBasic.DateAndTime, so code compiled
                ' from it needs that assembly referenced.
                wordingBuilder.Append("DateTime DateValue = Microsoft.VisualBasic.DateAndTime.Now.Date; " + vbCrLf)
                wordingBuilder.Append(" " + vbCrLf)
                wordingBuilder.Append("// -------------------------------- " + vbCrLf)
                wordingBuilder.Append("// Create an Activity type of TO-DO" + vbCrLf)
                wordingBuilder.Append("// --------------------------------" + vbCrLf)
                wordingBuilder.Append("ACT.Framework.Activities.ActivityType aActivityType = HostFramework.Activities.GetActivityType(2);" + vbCrLf)
                wordingBuilder.Append("" + vbCrLf)
                wordingBuilder.Append("// --------------------------------" + vbCrLf)
                wordingBuilder.Append("// Create the New Activity " + vbCrLf)
                wordingBuilder.Append("// --------------------------------" + vbCrLf)
                wordingBuilder.Append("Common.Classes.Activities.NewActivity(HostFramework, aActivityType, ""Regarding Text"", Common.Classes.Activities.EditStyle.ACT);" + vbCrLf)
            End If

            ' The builder itself is returned, and the click handler turns it into text and
            ' replaces the whole editor contents with it.
            Return wordingBuilder
        Catch ex As Exception

        End Try

        ' Reached only when an exception is swallowed above, for example when Preferences is
        ' Nothing and GetValue cannot be called.
        Return Nothing
    End Function

#End Region


    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim stBuilder As StringBuilder = GenerateCannedRoutineFieldValue()
        ' For C# the generator returns an empty builder rather than Nothing, and this Length check
        ' is what keeps the editor from being blanked in that case.
        If stBuilder IsNot Nothing AndAlso stBuilder.Length > 0 Then RTFCodeEdit.Text = stBuilder.ToString
    End Sub

    Private Function GenerateCannedRoutineFieldValue() As StringBuilder
        Try
            Dim wordingBuilder As New StringBuilder

            ' When the language is "C#", nothing is appended and the editor is left as it is.
            If Preferences.GetValue("MathFormula.Language") <> "C#" Then

                wordingBuilder.Append("'--------------------------------------------------" + vbCrLf)
                wordingBuilder.Append("' Get the form the user is working on" + vbCrLf)
                wordingBuilder.Append("'--------------------------------------------------" + vbCrLf)
                wordingBuilder.Append("Dim EntityForm as Common.Classes.frmSubEntityItemEditGallanex" + vbCrLf)
                ' The snippet expects a variable named SubEntityForm in scope when it runs.
                ' DirectCast throws if that object is not a frmSubEntityItemEditGallanex.
                wordingBuilder.Append("EntityForm  = directCast(SubEntityForm, Common.Classes.frmSubEntityItemEditGallanex)" + vbCrLf + vbCrLf)

                wordingBuilder.Append("'--------------------------------------------------" + vbCrLf)
                wordingBuilder.Append("' Get the field Descriptor for the SKIN field" + vbCrLf)
                wordingBuilder.Append("'--------------------------------------------------" + vbCrLf)
                wordingBuilder.Append("Dim cFieldDescrip As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing" + vbCrLf)
                ' The descriptor is looked up by the text "Edit_date" against the entity manager
                ' of the form obtained above, so the snippet depends on the previous step
                ' succeeding.
                wordingBuilder.Append("cFieldDescrip  = Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(""Edit_date"", EntityForm.GetEntityManager)" + vbCrLf + vbCrLf)

                wordingBuilder.Append("'--------------------------------------------------" + vbCrLf)
                wordingBuilder.Append("' Get the value from the current entity Item" + vbCrLf)
                wordingBuilder.Append("' based on the field descriptor for SKIN" + vbCrLf)
                wordingBuilder.Append("'--------------------------------------------------" + vbCrLf)
                wordingBuilder.Append("Dim StringValue as string = string.empty" + vbCrLf)
                ' The value is read from the form's current entity item through the descriptor and
                ' assigned to a String.
                wordingBuilder.Append("StringValue = cFieldDescrip.getValue(EntityForm.GetEntityItem)" + vbCrLf + vbCrLf)

                wordingBuilder.Append("'--------------------------------------------------" + vbCrLf)
                wordingBuilder.Append("' Show the value of SKINS in the User Interface" + vbCrLf)
                wordingBuilder.Append("'--------------------------------------------------" + vbCrLf)
                ' The snippet ends by returning the MessageBox result, so it only compiles as the
                ' body of a Function, not of a Sub.
                wordingBuilder.Append("Return MessageBox.Show(""This record was last edited at:   "" + StringValue ,""Hello World"", MessageBoxButtons.OK,MessageBoxIcon.Asterisk )" & vbCrLf)

            Else

            End If

            ' In the C# case this returns an empty builder, which Button4_Click treats as "no
            ' change".
            Return wordingBuilder
        Catch ex As Exception

        End Try

        ' Nothing here means an exception was swallowed, most likely from a missing Preferences
        ' object.
        Return Nothing
    End Function
    Private Sub IButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IButton1.Click
        Try

        Catch ex As Exception

        End Try
    End Sub

    Private Sub EditorCode_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
