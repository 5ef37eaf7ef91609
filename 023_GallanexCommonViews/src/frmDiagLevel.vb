''' <summary>
''' Diagnostic settings are kept as marker files, where a file existing in the support folder means
''' that option is on. Load builds the four paths, ticks the controls whose files exist, and turns
''' OK off if any of this fails, so OK never runs with empty paths. OK deletes all four files and
''' writes a file for each checked option before it closes the form. Cancel closes without touching
''' anything.
''' </summary>
Public Class frmDiagLevel

    ''' <summary>
    ''' The four path fields stay empty until Load fills them. They share one folder and differ only
    ''' in file name.
    ''' </summary>
    Private _sLogErrorFileNameAndPath As String = String.empty
    Private _sDisplayErrorFileNameAndPath As String = String.empty
    Private _sSafeModeFileNameAndPath As String = String.empty
    Private _sTraceFileNameAndPath As String = String.Empty

    Friend Property sTraceFileNameAndPath() As String
        Get
            Return _sTraceFileNameAndPath
        End Get
        Set(ByVal value As String)
            _sTraceFileNameAndPath = value
        End Set
    End Property


    Friend Property sSafeModeFileNameAndPath() As String
        Get
            Return _sSafeModeFileNameAndPath
        End Get
        Set(ByVal value As String)
            _sSafeModeFileNameAndPath = value
        End Set
    End Property

    Friend Property sLogErrorFileNameAndPath() As String
        Get
            Return _sLogErrorFileNameAndPath
        End Get
        Set(ByVal value As String)
            _sLogErrorFileNameAndPath = value
        End Set
    End Property


    Friend Property sDisplayErrorFileNameAndPath() As String
        Get
            Return _sDisplayErrorFileNameAndPath
        End Get
        Set(ByVal value As String)
            _sDisplayErrorFileNameAndPath = value
        End Set
    End Property

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try


            ' Each path joins the preference path, the support folder and a fixed file name with
            ' backslashes. OK deletes and rewrites these same four names.
            sLogErrorFileNameAndPath = _
             Utilities.GallanexEnumorators.GetPreferencePath() & _
                     "\" & Utilities.GallanexEnumorators.GallanexSupportFolder & _
                     "\" & "LogErrors.txt"

            sDisplayErrorFileNameAndPath = _
                    Utilities.GallanexEnumorators.GetPreferencePath() & _
                    "\" & Utilities.GallanexEnumorators.GallanexSupportFolder & _
                    "\" & "DisplayErrors.txt"

            sSafeModeFileNameAndPath = _
                    Utilities.GallanexEnumorators.GetPreferencePath() & _
                    "\" & Utilities.GallanexEnumorators.GallanexSupportFolder & _
                    "\" & "SafeMode.txt"


            sTraceFileNameAndPath = _
                  Utilities.GallanexEnumorators.GetPreferencePath() & _
                  "\" & Utilities.GallanexEnumorators.GallanexSupportFolder & _
                  "\" & "LogTrace.txt"

            rad1.Text = "Diagnostics Off"
            rad3.Text = "Diagnostics ON - Interupt ACT! to display all 'Unanticipated Anomalies' messages."


            ' Controls keep their designer defaults and are only switched on here, so a missing
            ' file leaves a control as designed.
            If IO.File.Exists(sDisplayErrorFileNameAndPath) Then
                rad3.Checked = True
            End If

            If IO.File.Exists(sSafeModeFileNameAndPath) Then
                chkSafeMode.Checked = True
            End If

            If IO.File.Exists(sTraceFileNameAndPath) Then
                chkTraceMode.Checked = True
            End If

        Catch ex As Exception
            ' The current settings could not be read, so saving is not offered.
            uibtnOK.Enabled = False
            MessageBox.Show("Unable to read the diagnostic settings: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub uibtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnOK.Click

        Dim oFile As IO.StreamWriter

        ' All four paths share this folder, so creating it once covers every file written below.
        ' CreateDirectory does nothing when the folder already exists.
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(sLogErrorFileNameAndPath))
        ' Deleting all four files first resets every setting to off, so an unchecked option needs
        ' no branch of its own. File.Delete does nothing when the file is absent. No branch below
        ' rewrites the LogErrors file.
        IO.File.Delete(sLogErrorFileNameAndPath)
        IO.File.Delete(sDisplayErrorFileNameAndPath)
        IO.File.Delete(sSafeModeFileNameAndPath)
        IO.File.Delete(sTraceFileNameAndPath)

        If rad3.Checked = True Then

            ' The text is only a marker, because Load checks that the file exists and never reads
            ' it.
            oFile = New IO.StreamWriter(sDisplayErrorFileNameAndPath)
            oFile.WriteLine("Gallanex COmputing Error Log File")
            oFile.Close()

        End If


        If chkSafeMode.Checked Then

            oFile = New IO.StreamWriter(sSafeModeFileNameAndPath)
            oFile.WriteLine("Gallanex Computing safe mode file")
            oFile.Close()

        End If

        If chkTraceMode.Checked Then

            oFile = New IO.StreamWriter(sTraceFileNameAndPath)
            oFile.WriteLine("Gallanex Computing Trace mode file")
            oFile.Close()

        End If

        ' Nothing here catches errors, so an IO failure leaves the handler before Close, possibly
        ' after some files were already deleted.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel closes without touching any file, so the settings stay as Load found them.
    ''' </summary>
    Private Sub uibtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnCancel.Click
        Me.Close()
    End Sub
End Class
