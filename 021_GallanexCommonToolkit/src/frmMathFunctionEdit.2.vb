' Edits a scripted button's settings. Two rich-edit panes hold function code and formula script as
' plain text, and the other properties map the button's image, caption, name and active flag onto
' form controls. Text is read out by saving an editor into a memory stream and decoding it with
' that editor's export encoding. Text is written in by saving it to a randomly named temporary .vb
' file, loading that file into the editor, deleting the file, and then calling SetLineNumbers.
Imports DevExpress.XtraEditors
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports System.IO
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native


Partial Public Class frmMathFunctionEdit
    Inherits System.Windows.Forms.Form

    Private WithEvents StyleControlGrey As DevExpress.XtraBars.BarAndDockingController
    Private WithEvents StyleControlWhite As DevExpress.XtraBars.BarAndDockingController
    Private WithEvents RichEditFunctions As DevExpress.XtraRichEdit.RichEditControl

    Public Property Dynamic As Boolean
        Get
            Return True
        End Get
        Set(value As Boolean)

        End Set
    End Property
    Public Property DataEntryForm As Form
    Property FunctionText As String

        Get
            ' Create an in-memory stream
            Dim inStream = New MemoryStream()
            ' Store the file text to the stream
            RichEditFunctions.SaveDocument(inStream, DocumentFormat.PlainText)
            'Rewind stream
            inStream.Position = 0

            ' Read the stream to the text
            Dim inStreamReader = New StreamReader(inStream, RichEditFunctions.Options.Export.PlainText.Encoding)
            ' Decoding with the same encoding the editor used for export keeps the characters as
            ' they were saved.
            Dim textToSave = inStreamReader.ReadToEnd()

            Return textToSave

        End Get
        Set(value As String)
            ' Temp file
            Dim fileNameToLoad As String = System.IO.Path.GetTempPath() + System.IO.Path.GetFileNameWithoutExtension(System.IO.Path.GetRandomFileName()) + ".vb"
            ' The random name keeps separate edits from clashing. The load and delete run only if
            ' the file exists after this call; otherwise the editor keeps its previous text.
            Computer.SaveTextToFile(value, fileNameToLoad)
            If File.Exists(fileNameToLoad) Then
                ' Open the file in the RichEdit control
                RichEditFunctions.LoadDocument(fileNameToLoad, DocumentFormat.PlainText)
                File.Delete(fileNameToLoad)
            End If

            ' Called after each load so the line numbering follows the new content.
            SetLineNumbers()

        End Set
    End Property
    Property FormulaText As String

        Get
            ' Create an in-memory stream
            Dim inStream = New MemoryStream()
            ' Store the file text to the stream
            RichEditScript.SaveDocument(inStream, DocumentFormat.PlainText)
            'Rewind stream
            inStream.Position = 0

            ' Read the stream to the text
            Dim inStreamReader = New StreamReader(inStream, RichEditScript.Options.Export.PlainText.Encoding)
            Dim textToSave = inStreamReader.ReadToEnd()

            Return textToSave

        End Get
        Set(value As String)
            ' Save the file text to a temp file
            Dim fileNameToLoad As String = System.IO.Path.GetTempPath() + System.IO.Path.GetFileNameWithoutExtension(System.IO.Path.GetRandomFileName()) + ".vb"
            ' Same temp-file round trip as FunctionText, but it loads into the script editor.
            Computer.SaveTextToFile(value, fileNameToLoad)
            If File.Exists(fileNameToLoad) Then
                RichEditScript.LoadDocument(fileNameToLoad, DocumentFormat.PlainText)
                File.Delete(fileNameToLoad)
            End If
            SetLineNumbers()

        End Set
    End Property
    Property ButtonImage As System.Drawing.Image
        Get
            Return uiBtnDesign.ImageOptions.Image
        End Get
        Set(value As System.Drawing.Image)
            uiBtnDesign.ImageOptions.Image = value
        End Set
    End Property
    Property ButtonText As String
        Get
            Return txtButtonText.Text
        End Get
        Set(value As String)

            ' Values starting with either prefix are replaced. For example, "New I-Button Run
            ' Script 2" and "New ButtonDynamicGallanex1" both become "Run Script", while any other
            ' value is kept as given.
            If value.StartsWith("New I-Button Run Script") Then
                txtButtonText.Text = "Run Script"
            ElseIf value.StartsWith("New ButtonDynamicGallanex") Then
                txtButtonText.Text = "Run Script"
            Else
                txtButtonText.Text = value
            End If
        End Set
    End Property
    Property NameText As String
        Get
            Return txtName.Text
        End Get
        Set(value As String)
            txtName.Text = value
        End Set
    End Property

    Property isActive As String
        Get
            ' Yields "TRUE" or "FALSE", and the setter accepts either value back unchanged.
            Return chkActive.Checked.ToString.ToUpper
        End Get
        Set(value As String)
            ' The comparison ignores case, so "true" checks the box, while any other string, such
            ' as "yes", unchecks it.
            If value.ToUpper = "TRUE" Then chkActive.Checked = True Else chkActive.Checked = False

        End Set
    End Property

End Class
