' Windows form that loads one fixed DYMO label file, shows its preview and prints it. The
' constructor starts the SDK, takes the shared label and printer instances, loads the label, then
' fills the printer list and sets up the tray list. Clicking Button1 prints whatever label
' dymoSDKLabel holds, to the printer and tray picked in the two combo boxes. currentPrinter and
' currentTray only seed those initial selections.
Imports DymoSDK
Imports DymoSDK.Implementations
Imports DymoSDK.Interfaces
Imports System.IO

Public Class Form1

    Private dymoSDKLabel As IDymoLabel
    Private dymoSDKPrinter As IDymoPrinter

    Private LabelFileName As String = "C:\Program Files\ACT\Act for Web\Plugins\Gallanex Computing\Dymo\ActTest.dymo"
    Private currentPrinter As String
    Private currentTray As Integer = 0

    Sub New()

        InitializeComponent()

        DymoSDK.App.Init()
        dymoSDKLabel = DymoLabel.Instance
        dymoSDKPrinter = DymoPrinter.Instance

        '================================================================================================
        'Loads label file

        Dim ErrorMsg As String = ""

        '=====================================================
        'LABEL
        dymoSDKLabel.LoadLabelFromFilePath(LabelFileName)
        Dim labelImgBytes As Byte() = dymoSDKLabel.GetPreviewLabel()
        ' Image.FromStream needs its stream to stay open for the life of the image, so the
        ' MemoryStream is left undisposed.
        Me.PictureBox1.Image = Image.FromStream(New MemoryStream(labelImgBytes))
        '=====================================================

        'PRINTER
        DymoLabelWritersLoad()
        SetupTraySelection()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim ErrorMsg As String = ""

        Dim copies As Integer = 1
        Dim printAsGrayscale As Boolean = False
        Dim returnPrintJobStatus As Boolean = False
        Dim throwPrintJobErrorException As Boolean = False
        Dim isTwinTurbo As Boolean = False

        ' The tray is passed as the combo box index, so 0 is the first listed tray. The fixed
        ' locals give one copy, not in grayscale, on every click.
        dymoSDKPrinter.PrintLabel(dymoSDKLabel, CStr(cboLabelPrinters.SelectedItem), copies, printAsGrayscale, returnPrintJobStatus, cboTray.SelectedIndex, isTwinTurbo, throwPrintJobErrorException)

    End Sub

    Private Sub DymoLabelWritersLoad()

        Try
            cboLabelPrinters.Items.Clear()
            For Each printer As IPrinter In DymoPrinter.Instance.GetPrinters
                cboLabelPrinters.Items.Add(printer.Name)
                ' Each name is appended before this check, so Count - 1 is its index. For example,
                ' a match on the third printer gives Count 3 and selects index 2.
                If printer.Name = currentPrinter Then cboLabelPrinters.SelectedIndex = cboLabelPrinters.Items.Count - 1
            Next

            If cboLabelPrinters.Items.Count > 0 Then

                ' If no name matched currentPrinter, the first printer is selected.
                If cboLabelPrinters.SelectedIndex = -1 Then cboLabelPrinters.SelectedIndex = 0

                cboLabelPrinters.Enabled = (cboLabelPrinters.Items.Count > 0)

            Else

                cboLabelPrinters.Enabled = False
                cboTray.Enabled = False
                MessageBox.Show("Could not find a DYMO printer installed.", "DymoLabelWritersLoad", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR DymoLabelWritersLoad", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub SetupTraySelection()
        Try

            Me.cboTray.Enabled = False
            For Each printer As IPrinter In DymoPrinter.Instance.GetPrinters
                ' The tray list is enabled if any listed printer is a Twin Turbo, not only the
                ' selected one.
                If printer.IsTwinTurbo Then Me.cboTray.Enabled = True
            Next
            Try
                ' An out-of-range index throws, and the inner Catch falls back to 0. If the tray
                ' list is empty, that fallback throws too and reaches the outer Catch.
                Me.cboTray.SelectedIndex = currentTray
                If Me.cboTray.SelectedIndex = -1 Then Me.cboTray.SelectedIndex = 0
            Catch ex As Exception
                Me.cboTray.SelectedIndex = 0
            End Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR SetupTraySelection", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
End Class
