' Shows a block of script text in a syntax-highlighting editor and runs it as C# through a dynamic
' compiler, then reports the value it returns. The constructor keeps the host objects and
' preferences, writes the incoming text to a temporary file, loads that file into the editor as
' plain text and deletes it. RunTest is called on load and from the Test button. It reads the
' editor back as plain text, chooses the entity context from the type of the data entry form,
' compiles and runs the code, and shows the result or the error. InitializeDocument sets up the
' editor's font, page width, line numbering and tab stops.
Imports System.IO
Imports System.Text
Imports DevExpress.Office.Utils
Imports DevExpress.Utils
Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraRichEdit.Services

Public Class frmMathFunctionView
    Dim HostFramework As Act.Framework.ActFramework
    Dim HostApplication As Act.UI.ActApplication
    Dim DataEntryForm As Form
    Dim Preferences As Gallanex.Common.Classes.Preferences_Impact

    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, DataEntryForm As Form, text As String, ByVal Preferences As Common.Classes.Preferences_Impact)

        ' This call is required by the designer.
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.DataEntryForm = DataEntryForm
        Me.Preferences = Preferences


        ' Add any initialization after the InitializeComponent() call.
        Try
            ' Registering the highlighting service is optional, so any failure is swallowed and
            ' the form still opens without coloring.
            SyntaxEditorControl1.AddService(GetType(ISyntaxHighlightService), New SyntaxHighlightService(SyntaxEditorControl1))

        Catch ex As Exception

        End Try

        ' Builds a random name in the temp folder with a .vb extension, so a random name such as
        ' x1y2.abc becomes x1y2.vb.
        Dim strfile As String = System.IO.Path.GetTempPath & Path.GetFileNameWithoutExtension(Path.GetRandomFileName()) & ".vb"
        Gallanex.Common.Utilities.Computer.SaveTextToFile(text, strfile)
        ' The editor is filled only if the save produced a file, otherwise it stays empty, and the
        ' file is deleted right after loading.
        If IO.File.Exists(strfile) Then
            SyntaxEditorControl1.LoadDocument(strfile, DocumentFormat.PlainText)
            IO.File.Delete(strfile)
        End If

    End Sub

    Private Sub uiBtnClose_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnClose.Click
        Me.Close()
    End Sub

    Private Sub uibtnTest_Click(sender As System.Object, e As System.EventArgs) Handles uibtnTest.Click
        RunTest()
    End Sub

    Private Sub RunTest()

        Try
            Dim strText As String = Me.SyntaxEditorControl1.Text
            Dim str2 As String = ""

            Dim ms As New MemoryStream
            ' The text is taken from a plain-text export rather than the Text property, so strText
            ' from the line above is overwritten.
            SyntaxEditorControl1.SaveDocument(ms, DevExpress.XtraRichEdit.DocumentFormat.PlainText)
            ' The stream must be rewound after saving, or ReadToEnd would start at the end and
            ' return an empty string.
            ms.Position = 0
            ' Reads with the same encoding the export used, so characters round-trip unchanged.
            Dim sr As New StreamReader(ms, Me.SyntaxEditorControl1.Options.Export.PlainText.Encoding)
            strText = sr.ReadToEnd

            Dim result As Object = Nothing
            Dim XYZ = New Gallanex.Common.Utilities.CompilerDynamicCSharp(HostApplication, HostFramework, Me.DataEntryForm)
            ' With no form, every context argument is Nothing. A form of either matching type
            ' passes its entity item. A form of any other type leaves result as Nothing, so
            ' "(nothing)" is shown.
            If Me.DataEntryForm IsNot Nothing Then

                If TypeOf Me.DataEntryForm Is Gallanex.Common.Classes.frmSubEntityItemEditGallanex Then

                    Dim rName As String = CType(CType(Me.DataEntryForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanex).GetEntityManager, Act.Framework.CustomEntities.CustomEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)).ManagedEntity.Name
                    Dim rDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
                    Dim trans As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity) = Nothing
                    ' The descriptor is looked up by the upper-cased entity name with "CUSTOM "
                    ' removed, so "Custom Orders" becomes "ORDERS". If nothing is found, trans
                    ' stays Nothing and is passed as Nothing.
                    rDescriptor = Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, rName.ToUpper.Replace("CUSTOM ", ""))
                    If rDescriptor IsNot Nothing Then
                        trans = CType(HostFramework, Act.Framework.ActFramework).CustomEntities.GetSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity)(rDescriptor)
                    End If

                    result = XYZ.CompileAndRunCode("C#", strText, str2, Me.DataEntryForm, CType(Me.DataEntryForm, Common.Classes.frmSubEntityItemEditGallanex).GetEntityItem(), trans)
                End If
                If TypeOf Me.DataEntryForm Is Gallanex.Common.Classes.frmSubEntityItemEditGallanexProducts Then
                    result = XYZ.CompileAndRunCode("C#", strText, str2, Me.DataEntryForm, CType(Me.DataEntryForm, Common.Classes.frmSubEntityItemEditGallanexProducts).GetEntityItem(), Nothing)
                End If
            Else
                result = XYZ.CompileAndRunCode("C#", strText, str2, Nothing, Nothing, Nothing)
            End If

            ' No is the default button and closes the form. Yes returns and leaves the editor open
            ' so the code can be viewed.
            If result IsNot Nothing Then
                If MessageBox.Show("Math Function returned: " & vbCr & vbCr & result.ToString & vbCr & vbCr & vbCr & "View the merged code?                                        ", "Activity Series", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Me.Close()
                    Exit Sub
                End If
            Else
                MessageBox.Show("Math Function returned:" & vbCr & vbCr & "(nothing)")
            End If
        Catch ex As Exception
            ' Load or missing-file errors open the error dialog, and confirming it with OK stores
            ' C# as the formula language preference. Any other error shows the inner message
            ' first, when there is one.
            If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                Using Ferr As New Gallanex.Common.Utilities.frmErrorVB(ex, "uibtnTest_Click")
                    Ferr.TopMost = True
                    Dim R = Ferr.ShowDialog(HostApplication)
                    If R = Windows.Forms.DialogResult.OK Then
                        Preferences.SetValue("MathFormula.Language", "C#")
                    End If
                End Using
            Else
                If ex.InnerException IsNot Nothing Then
                    MessageBox.Show(ex.InnerException.Message & vbCr & vbCr & ex.Message, "Test", MessageBoxButtons.OK, MessageBoxIcon.Hand)

                Else
                    MessageBox.Show(ex.Message, "Test", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                End If
            End If
        End Try
    End Sub
    Private Sub SyntaxEditorControl1_InitializeDocument(sender As Object, e As System.EventArgs) Handles SyntaxEditorControl1.InitializeDocument
        Dim doc = SyntaxEditorControl1.Document
        doc.BeginUpdate()
        Try
            doc.DefaultCharacterProperties.FontName = "Courier New"
            doc.DefaultCharacterProperties.FontSize = 10
            ' A 100-inch page width keeps long code lines from wrapping.
            doc.Sections(0).Page.Width = DevExpress.Office.Utils.Units.InchesToDocumentsF(100)
            doc.Sections(0).LineNumbering.CountBy = 1
            doc.Sections(0).LineNumbering.RestartType = DevExpress.XtraRichEdit.API.Native.LineNumberingRestart.Continuous
            ' Each tab stop is as wide as four spaces in the default font. If four spaces measure
            ' 24 units, the 30 stops fall at 24, 48 and so on up to 720. The stops are set only on
            ' the first paragraph.
            Dim tabInfoSize As SizeF = SyntaxEditorControl1.MeasureSingleLineString("    ", doc.DefaultCharacterProperties)
            Dim tabs As DevExpress.XtraRichEdit.API.Native.TabInfoCollection = doc.Paragraphs(0).BeginUpdateTabs(True)
            Try
                For i As Integer = 1 To 30
                    Dim tabInfo As New DevExpress.XtraRichEdit.API.Native.TabInfo
                    tabInfo.Position = tabInfoSize.Width * i
                    tabs.Add(tabInfo)
                Next
            Finally
                ' EndUpdateTabs sits in Finally, so the tab update is always closed even if adding
                ' a stop fails.
                doc.Paragraphs(0).EndUpdateTabs(tabs)
            End Try
        Finally
            doc.EndUpdate()
        End Try

    End Sub

    Private Sub frmMathFunctionView_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try
            ' Runs the test as soon as the form loads, so the result appears on opening, and any
            ' exception that escapes is ignored.
            RunTest()
        Catch ex As Exception

        End Try
    End Sub
End Class
