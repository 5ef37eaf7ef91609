' Prints DYMO labels filled from Act contact data, either for the one contact in a detail view or
' for the tagged contacts of a contact list view. The constructor loads saved preferences, picks
' the contact or contacts, lists the label printers, initialises the DYMO SDK and then calls
' UpdatePreview. UpdatePreview is the hub: it settles on a label file and its companion .ActMap
' file, loads a stripped copy of the label, fills each label object through GetObjectValue and
' renders the preview. The map is a DataSet saved as XML beside the label. It ties each label
' object to a replace type and holds the address field names that GetAddess uses. Printing reuses
' the same loaded label for each contact, then runs optional history, note and activity actions
' that are driven by preference keys.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Objects
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.UI.Core
Imports System.IO
Imports DymoSDK
Imports DymoSDK.Interfaces

Public Class frmDymo

    ''' <summary>
    ''' The single loaded label shared by UpdatePreview, the print loop, BuildMap and EditLabel.
    ''' Each contact's values are written into this object before it is rendered or printed.
    ''' </summary>
    Private dymoSDKLabel As IDymoLabel
    Private dymoSDKPrinter As IDymoPrinter

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    ''' <summary>
    ''' String key/value store. Boolean settings are compared against the exact text TRUE or FALSE.
    ''' </summary>
    Private Preferences As Preferences_Impact
    ''' <summary>
    ''' Path of the .ActMap file paired with the current label. PreferencesLoad sets it, and
    ''' UpdatePreview recomputes it whenever the label changes.
    ''' </summary>
    Private MapFileName As String

    ''' <summary>
    ''' Label-object map read from MapFileName. UpdatePreview replaces it with a fresh DataSet on
    ''' each full pass, so any table reference taken earlier points to the old map.
    ''' </summary>
    Dim dsMap As New DataSet
    ''' <summary>
    ''' Full path of the label being shown. It stays empty until PreferencesLoad finds a saved label
    ''' or UpdatePreview falls back to the bundled sample.
    ''' </summary>
    Dim LabelFileName As String

    ''' <summary>
    ''' Contact whose fields currently fill the label. The print loop and lstContacts reassign it
    ''' before calling UpdatePreview.
    ''' </summary>
    Private cContact As Act.Framework.Contacts.Contact
    ''' <summary>
    ''' Tagged contacts, set only in the contact list view and Nothing elsewhere, so only list-view
    ''' paths use it.
    ''' </summary>
    Private cContactList As ContactList

    ''' <summary>
    ''' Printer name and tray index remembered from preferences. They are applied when
    ''' DymoLabelWritersLoad and SetupTraySelection fill their combos.
    ''' </summary>
    Private currentPrinter As String
    Private currentTray As Integer = 0

    ''' <summary>
    ''' When True, UpdatePreview only re-renders the label and skips mapping, which keeps edits made
    ''' in frmEdit. EditLabel sets it, and picking another label from cbolabels clears it.
    ''' </summary>
    Private UserEditMode As Boolean = False
    ''' <summary>
    ''' Pairs of mapped value and object name, one per label object. UpdatePreview collects them and
    ''' EditLabel hands them to frmEdit.
    ''' </summary>
    Private UserEditModeAry As ArrayList = Nothing

    ''' <summary>
    ''' Each setup step has its own Try, so one failure is logged and shown without stopping the
    ''' rest. PreferencesLoad must run first because it supplies LabelFileName, MapFileName,
    ''' currentPrinter and currentTray for the later steps.
    ''' </summary>
    Public Sub New(ByVal hostapplication As ActApplication, ByVal hostframework As ActFramework, ByVal preferences As Gallanex.Common.Classes.Preferences_Impact)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = hostapplication
        Me.HostFramework = hostframework
        Me.Preferences = preferences


        Try
            Call PreferencesLoad()
        Catch ex As Exception
            LogError.Write(ex, "Error PreferencesLoad")
            MessageBox.Show(ex.Message, "Error PreferencesLoad", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            ' Only the two contact views pick a contact here. In any other view cContact stays
            ' Nothing and the print button reports the view as unsupported.
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    cContact = HostApplication.ApplicationState.CurrentContact
                Case "Act.UI.IContactListView"
                    ' Collects the tagged contacts of the visible list in its sort order. The
                    ' label previews the first of them, or the current contact when none are
                    ' tagged; in that case printing finds nothing to print.
                    cContactList = HostFramework.Contacts.GetTaggedContacts(HostApplication.ApplicationState.CurrentContactList.SortCriteria, HostApplication.ApplicationState.CurrentContactList)
                    If cContactList.Count > 0 Then
                        cContact = cContactList.Item(0)
                    Else
                        cContact = HostApplication.ApplicationState.CurrentContact
                    End If
                    ' With three tagged contacts the button reads "Print 3 labels". Printing loops
                    ' over the whole list, and the list box only chooses which contact is
                    ' previewed.
                    btnPrint.Text = "Print " & cContactList.Count.ToString & " labels"
                    lstContacts.Visible = True
                    lstContacts.DataSource = cContactList
                    lstContacts.DisplayMember = "FullName"
                    lstContacts.SelectedIndex = -1
                    ' The handler is attached only after binding and clearing the selection. That
                    ' way, filling the list box does not fire it and swap cContact during setup.
                    AddHandler lstContacts.SelectedIndexChanged, AddressOf lstContacts_SelectedIndexChanged
            End Select
        Catch ex As Exception
            LogError.Write(ex, "Error FrmDymoLoad")
            MessageBox.Show(ex.Message, "Error FrmDymoLoad", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            ' Filling the printer combo raises cboPrinters_SelectedIndexChanged, which also sets
            ' up the tray combo.
            Call DymoLabelWritersLoad(True)
        Catch ex As Exception
            LogError.Write(ex, "Error DymoLabelWritersLoad")
            MessageBox.Show(ex.Message, "Error DymoLabelWritersLoad", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            If File.Exists(MapFileName) Then
                ' Reads the map of the label named in preferences. UpdatePreview later replaces
                ' dsMap with a fresh DataSet for whichever label it settles on.
                dsMap.ReadXml(MapFileName)

            End If

        Catch ex As Exception
            LogError.Write(ex, "Error dsMap.ReadXml")
            MessageBox.Show(ex.Message, "Error dsMap.ReadXml", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


        Try

            ' Init must come before taking the shared DymoLabel and DymoPrinter instances that
            ' every preview and print uses.
            DymoSDK.App.Init()
            dymoSDKLabel = DymoSDK.Implementations.DymoLabel.Instance
            dymoSDKPrinter = DymoSDK.Implementations.DymoPrinter.Instance



        Catch ex As Exception
            LogError.Write(ex, "Error INIT DymoSDK")
            MessageBox.Show(ex.Message, "Error INIT DymoSDK", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            lblVersion.Text = "v " & Me.ProductVersion
            If File.Exists(LabelFileName) Then
                ' The label is loaded from a stripped .iDymo copy made by
                ' CreateFixedDymoLabelFile, never from the chosen file itself.
                dymoSDKLabel.LoadLabelFromFilePath(CreateFixedDymoLabelFile(LabelFileName))
            End If

        Catch ex As Exception
            LogError.Write(ex, "Error FrmDymoLoad")
            MessageBox.Show(ex.Message, "Error FrmDymoLoad", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            ' UpdatePreview reloads the label and rebuilds dsMap from MapFileName, so its result
            ' is what the form shows first.
            Call UpdatePreview()
        Catch ex As Exception
            LogError.Write(ex, "Error Update Preview")
            MessageBox.Show(ex.Message, "Error Update Preview", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try



    End Sub


    ''' <summary>
    ''' Create a copy of a DYMO label file (.dymo) with the fixed-length elements removed.
    ''' </summary>
    ''' <param name="dymoFile">Path to the source DYMO label file.</param>
    ''' <returns>Path to the converted copy.</returns>
    Public Function CreateFixedDymoLabelFile(ByVal dymoFile As String) As String
        ' Blank or missing input is rejected before any file is touched.
        If String.IsNullOrWhiteSpace(dymoFile) Then
            Throw New ArgumentException("DYMO file path is required.", NameOf(dymoFile))
        End If

        If Not File.Exists(dymoFile) Then
            Throw New FileNotFoundException("DYMO label file was not found.", dymoFile)
        End If

        ' Example: C:\Labels\Ship.dymo gives C:\Labels\Ship.iDymo, and a .label file maps the same
        ' way. The copy sits beside the source, so that folder must be writable. Because the copy
        ' does not end in .dymo or .label, the folder scan in UpdatePreview does not list it.
        Dim outputPath As String = Path.ChangeExtension(dymoFile, ".iDymo")
        ' Deleting any older copy first means a load failure below leaves no copy from an earlier
        ' run behind.
        If File.Exists(outputPath) Then
            File.Delete(outputPath)
        End If

        ' PreserveWhitespace on load together with DisableFormatting on save keeps all other text
        ' of the label exactly as it was read.
        Dim doc As XDocument = XDocument.Load(dymoFile, LoadOptions.PreserveWhitespace)
        Dim fixedTags() As String = {"HasFixedLength", "FixedLengthValue"}
        ' Matching is by local name only, so these elements are removed at any depth and in any
        ' namespace.
        Dim toRemove As List(Of XElement) = doc.Descendants() _
            .Where(Function(x) fixedTags.Contains(x.Name.LocalName)) _
            .ToList()

        ' The matches were copied to a list first, because removing nodes while Descendants is
        ' still being enumerated would disturb that live enumeration.
        For Each x As XElement In toRemove
            x.Remove()
        Next

        doc.Save(outputPath, SaveOptions.DisableFormatting)
        Return outputPath
    End Function


    ''' <summary>
    ''' Restores the window bounds that PreferencesSave wrote under keys prefixed with the form's
    ''' Name. Nothing is restored until an .X value exists, and a saved maximized state wins over
    ''' the bounds. Any error, such as non-numeric text, is swallowed and the default position is
    ''' kept.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim strPrefix As String
            strPrefix = Me.Name
            If Preferences.GetValue(strPrefix & ".X") <> "" Then
                If Preferences.GetValue(strPrefix & ".Maximized") = "TRUE" Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    ' Bounds are applied only when both X and Y are above zero. A window saved at
                    ' X = 0, or on a monitor left of the primary one (negative X), opens at its
                    ' default place.
                    If CType(Preferences.GetValue(strPrefix & ".X"), Integer) > 0 And CType(Preferences.GetValue(strPrefix & ".Y"), Integer) > 0 Then
                        Dim lParentRectangle As Rectangle
                        Dim lParentLocation As Point

                        ' The default bounds are kept so they can be put back if the saved ones
                        ' land off screen.
                        lParentRectangle = Me.DesktopBounds
                        lParentLocation = Me.Location


                        Me.DesktopBounds = New Rectangle( _
                        CType(Preferences.GetValue(strPrefix & ".X"), Integer), _
                        CType(Preferences.GetValue(strPrefix & ".Y"), Integer), _
                        CType(Preferences.GetValue(strPrefix & ".Width"), Integer), _
                        CType(Preferences.GetValue(strPrefix & ".Height"), Integer))

                        Me.Location = New Point( _
                            CType(Preferences.GetValue(strPrefix & ".X"), Integer), _
                            CType(Preferences.GetValue(strPrefix & ".Y"), Integer))

                        ' Example: saved bounds on a monitor that is no longer attached fail
                        ' IsOnScreen, and the defaults return.
                        If Not Me.IsOnScreen(Me) Then
                            Me.DesktopBounds = lParentRectangle
                            Me.Location = lParentLocation
                        End If
                    End If
                End If

            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' True only when the whole form rectangle fits inside the working area of a single screen. A
    ''' form straddling two monitors, or overlapping a taskbar, counts as off screen, and any
    ''' exception gives False.
    ''' </summary>
    Public Function IsOnScreen(ByVal form As Form) As Boolean
        Try
            Dim screens() As Screen = Screen.AllScreens
            For Each currentScreen As Screen In screens
                Dim formRectangle As New Rectangle(form.Left, form.Top, form.Width, form.Height)
                If currentScreen.WorkingArea.Contains(formRectangle) Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Return False
        End Try

        Return False
    End Function
    ''' <summary>
    ''' Lists the printer names the DYMO SDK reports and reselects currentPrinter if it is among
    ''' them. Setting SelectedIndex raises cboPrinters_SelectedIndexChanged, which saves the choice
    ''' and configures the tray combo.
    ''' </summary>
    Public Sub DymoLabelWritersLoad(ByVal InitCmb As Boolean)
        Dim legacyName As Boolean = True

        cboLabelPrinters.Items.Clear()


        For Each thing As IPrinter In DymoSDK.Implementations.DymoPrinter.Instance.GetPrinters()
            cboLabelPrinters.Items.Add(thing.Name)

            If thing.Name = currentPrinter Then
                ' Items are appended in order, so Count - 1 is the index of the name just added.
                cboLabelPrinters.SelectedIndex = cboLabelPrinters.Items.Count - 1
            End If
        Next


        If cboLabelPrinters.Items.Count > 0 Then
            ' A saved printer that is no longer installed, or an empty saved name, falls back to
            ' the first printer listed.
            If cboLabelPrinters.SelectedIndex = -1 Then cboLabelPrinters.SelectedIndex = 0
            cboLabelPrinters.Enabled = cboLabelPrinters.Items.Count > 0
        Else
            ' With no printers the combo stays empty and its SelectedItem stays Nothing.
            MessageBox.Show("Could not find a DYMO printer installed.", "DymoLabelWritersLoad", MessageBoxButtons.OK, MessageBoxIcon.Error)
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        End If
    End Sub
    ''' <summary>
    ''' Prints for the view the form was opened from, saves the window layout and closes. In list
    ''' view each tagged contact gets its own label and its own post-print actions.
    ''' </summary>
    Private Sub PrintLabelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try

            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    ' Detail view: one label for cContact, then the layout is saved and the form
                    ' closes.
                    PrintLabel()
                    Call PreferencesSave()
                    Me.Close()

                Case "Act.UI.IContactListView"
                    ' With no tagged contacts nothing is printed and the form stays open.
                    If cContactList.Count > 0 Then
                        For Each listContact As Act.Framework.Contacts.Contact In cContactList
                            ' cContact must be set and UpdatePreview run before each PrintLabel,
                            ' because the label object holds the previous contact's text until it
                            ' is remapped. While UserEditMode is set, UpdatePreview only
                            ' re-renders, so every label in the loop carries the edited text.
                            Me.cContact = listContact
                            UpdatePreview()
                            PrintLabel()
                        Next
                        Call PreferencesSave()
                        Me.Close()
                    End If

                Case Else
                    MessageBox.Show("This view is not supported.", "PrintLabel", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End Select


        Catch ex As Exception
            LogError.Write(ex, "Error PrintLabel")
            MessageBox.Show(ex.Message, "ERROR PrintLabel", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Sends the current label to the printer, then runs the post-print actions for cContact. The
    ''' two stages have separate Try blocks, so a print error is shown but the history, note and
    ''' activity are still created.
    ''' </summary>
    Private Sub PrintLabel()
        Try
            Dim PrinterLabelHeader As String = ""
            Dim PrinterLabelNumCopies As Integer = 1
            Dim PrinterLabelJobSeperation As Boolean = False
            Dim PrinterLabelMirror As Boolean = False
            Dim PrinterLabelMulitParts As Boolean = False
            Dim PrinterLabelCopies As Boolean = False

            ' Prints one copy per call, not mirrored, using the tray combo's index. The printer is
            ' passed as the selected combo item, which holds the printer name.
            dymoSDKPrinter.PrintLabel(dymoSDKLabel, cboLabelPrinters.SelectedItem, PrinterLabelNumCopies, PrinterLabelJobSeperation,
                                       PrinterLabelMirror, cboTray.SelectedIndex, PrinterLabelMulitParts, PrinterLabelCopies)

        Catch ex As Exception
            LogError.Write(ex, "Error PrintLabel")
            MessageBox.Show(ex.Message, "ERROR PrintLabel", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Try
            ' Each post-action is switched on only by the exact text TRUE in its preference key.
            If Preferences.GetValue("Dymo.PostAction.CreateHistory") = "TRUE" Then
                Dim hist As Act.Framework.Histories.HistoryType
                hist = HostFramework.Histories.GetHistoryType(Preferences.GetValue("Dymo.PostAction.CreateHistory.Result"))
                ' An unknown history type name opens frmHistoryType. The lookup is then retried
                ' with whatever the preference holds afterwards, and if it still fails no history
                ' is written.
                If hist Is Nothing Then
                    Dim orderform As New frmHistoryType(HostApplication, HostFramework, Preferences)
                    orderform.ShowDialog()
                    Call PreferencesSave()
                    hist = HostFramework.Histories.GetHistoryType(Preferences.GetValue("Dymo.PostAction.CreateHistory.Result"))
                End If

                If Not hist Is Nothing Then
                    ' The history is attached to cContact and stamped with the current time for
                    ' both start and end. It uses the Regarding preference and the note text the
                    ' user typed in txtNoteHistory.
                    Dim newhistory As Act.Framework.Histories.History = HostFramework.Histories.CreateHistory(
                             cContact,
                             System.Guid.Empty,
                             HostFramework.Histories.GetHistoryType(Preferences.GetValue("Dymo.PostAction.CreateHistory.Result")),
                             False,
                             System.DateTime.Now,
                             System.DateTime.Now,
                             Preferences.GetValue("Dymo.PostAction.CreateHistory.Regarding"),
                             txtNoteHistory.Text
                             )
                    ' Update() commits the new history record.
                    newhistory.Update()
                End If
            End If


            If Preferences.GetValue("Dymo.PostAction.CreateNote") = "TRUE" Then

                ' The note type is simply the first one the framework returns. If there is none,
                ' noteType stays Nothing and is passed on as Nothing.
                Dim noteType As Act.Framework.Notes.NoteType = Nothing
                For Each t As Act.Framework.Notes.NoteType In HostFramework.Notes.GetNoteTypes
                    noteType = t
                    Exit For
                Next
                Dim objHostframeworkNote As Act.Framework.Notes.Note
                ' The note and the activity go to cContact, the contact just printed.
                objHostframeworkNote = HostFramework.Notes.CreateNote(noteType, Preferences.GetValue("Dymo.PostAction.CreateNote.Note").ToString, Now(), False, cContact)
                objHostframeworkNote.Update()

            End If

            If Preferences.GetValue("Dymo.PostAction.CreateActivity") = "TRUE" Then
                ' Hands the host's activity scheduler the activity type named in preferences and
                ' cContact.
                HostApplication.UIActivityManager.ScheduleNewActivity(HostApplication.ActFramework.Activities.GetActivityType(Preferences.GetValue("Dymo.PostAction.CreateActivity.Type")), cContact)
            End If

        Catch ex As Exception
            LogError.Write(ex, "Error PostPrint")
            MessageBox.Show(ex.Message, "ERROR PostPrint", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' This button saves the window layout before closing, the same way printing does.
    ''' </summary>
    Private Sub CloseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Call PreferencesSave()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the preview. In user edit mode it only renders the label as it stands. Otherwise it
    ''' settles on a label file, refills the label combo from that file's folder and reloads the
    ''' label. It then loads or creates the map, writes each object's mapped value into the label,
    ''' records value/name pairs for frmEdit, renders the preview and sets the form title.
    ''' </summary>
    Private Sub UpdatePreview()
        Try
            If UserEditMode Then
                ' GetPreviewLabel returns image bytes, which Image.FromStream decodes for the
                ' picture box.
                Dim bytes As Byte() = dymoSDKLabel.GetPreviewLabel()
                PictureBox1.Image = System.Drawing.Image.FromStream(New MemoryStream(bytes))
                Exit Sub
            Else
                ' Cleared on every full pass, so frmEdit only ever sees the pairs from the latest
                ' mapping.
                UserEditModeAry = New ArrayList
                ' Detached while cbolabels is refilled, so setting its SelectedIndex below does
                ' not re-enter this method through cbolabels_SelectedIndexChanged. It is attached
                ' again after the preview is drawn.
                RemoveHandler cbolabels.SelectedIndexChanged, AddressOf cbolabels_SelectedIndexChanged

                ' First use: the bundled sample label, found under the executing assembly's
                ' folder, is copied into the user's Documents DYMO label folder, and that copy
                ' becomes the current label.
                If LabelFileName = String.Empty Then
                    ' EscapedCodeBase passed through Uri.LocalPath gives the assembly's file path
                    ' even when it contains escaped characters such as spaces.
                    Dim strFullLabel As String = System.IO.Path.GetDirectoryName(New Uri(System.Reflection.Assembly.GetExecutingAssembly().EscapedCodeBase).LocalPath) & "\Gallanex Computing\Dymo\ActTest.dymo"
                    Dim strLabelFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\DYMO Label\Labels\"
                    Try
                        If Not Directory.Exists(strLabelFolder) Then
                            Directory.CreateDirectory(strLabelFolder)
                        End If

                        ' The copy is made only when the target is absent, so a user's edited copy
                        ' is never overwritten.
                        If File.Exists(strFullLabel) And Not File.Exists(strLabelFolder & "\ActTest.dymo") Then
                            File.Copy(strFullLabel, strLabelFolder & "\ActTest.dymo")
                        End If

                        If File.Exists(strLabelFolder & "\ActTest.dymo") Then
                            ' strLabelFolder already ends in a backslash, so this path holds a
                            ' doubled one, as in ...\Labels\\ActTest.dymo. Windows accepts that,
                            ' and the comparison further down collapses it.
                            LabelFileName = strLabelFolder & "\ActTest.dymo"
                        End If

                    Catch ex As Exception
                        ' Errors here are ignored, and the check below falls back to the bundled
                        ' label.
                        Dim z As String
                        z = ""
                    End Try
                End If

                ' A missing or unset label path falls back to the bundled sample in the install
                ' folder, which is then used directly.
                If Not File.Exists(LabelFileName) Then LabelFileName = System.IO.Path.GetDirectoryName(New Uri(System.Reflection.Assembly.GetExecutingAssembly().EscapedCodeBase).LocalPath) & "\Gallanex Computing\Dymo\ActTest.dymo"

                cbolabels.Items.Clear()

                ' Every .dymo and .label file in the label's folder and all of its subfolders
                ' becomes a combo entry. Its Value is the full path and its Name is the bare file
                ' name.
                Dim labelDirectory = New DirectoryInfo(System.IO.Path.GetDirectoryName(LabelFileName))
                Dim filesArray = (From filter In {"*.dymo", "*.label"}
                    From labelFile In labelDirectory.GetFiles(filter, SearchOption.AllDirectories)
                    Select labelFile).ToArray()

                For Each File2 As FileInfo In filesArray
                    cbolabels.Items.Add(New ObjectNamed(File2.FullName, Computer.JustFileNameNoExt(File2.Name)))

                    ' Both paths are upper-cased and doubled backslashes collapsed before
                    ' comparing, so C:\X\\A.dymo and c:\x\a.DYMO select the same entry.
                    If LabelFileName.ToUpper.Replace("\\", "\") = File2.FullName.ToUpper.Replace("\\", "\") Then
                        cbolabels.SelectedIndex = cbolabels.Items.Count - 1
                    End If

                Next
                ' The combo shows Name, and cbolabels_SelectedIndexChanged reads Value back as the
                ' new label path.
                cbolabels.DisplayMember = "Name"

                ' The label is reloaded from file on every full pass, so text written into it
                ' earlier is discarded before mapping.
                dymoSDKLabel.LoadLabelFromFilePath(CreateFixedDymoLabelFile(LabelFileName))


                ' Each label has its own map, built from the label's folder and base name with the
                ' .ActMap extension, so choosing another label also switches maps.
                MapFileName = Computer.JustPath(LabelFileName) & "\" & Computer.JustFileNameNoExt(LabelFileName) & ".ActMap"

                ' A new DataSet each pass, so nothing from the previous label's map carries over.
                dsMap = New DataSet

                If File.Exists(MapFileName) Then
                    dsMap.ReadXml(MapFileName)

                    ' Maps without cr1..cr4 are upgraded in place. The four line-break columns are
                    ' added, the first row is set so every address part ends its line, and the
                    ' file is rewritten.
                    If dsMap.Tables(0).Columns("cr1") Is Nothing Then
                        dsMap.Tables(0).Columns.Add("cr1", System.Type.GetType("System.String"))
                        dsMap.Tables(0).Columns.Add("cr2", System.Type.GetType("System.String"))
                        dsMap.Tables(0).Columns.Add("cr3", System.Type.GetType("System.String"))
                        dsMap.Tables(0).Columns.Add("cr4", System.Type.GetType("System.String"))

                        ' The Boolean True is stored as the text True. GetAddess upper-cases it
                        ' before comparing to TRUE, so it counts as a line break.
                        dsMap.Tables(0).Rows(0).Item("cr1") = True
                        dsMap.Tables(0).Rows(0).Item("cr2") = True
                        dsMap.Tables(0).Rows(0).Item("cr3") = True
                        dsMap.Tables(0).Rows(0).Item("cr4") = True

                        dsMap.WriteXml(MapFileName)
                    End If

                Else
                    ' No map file yet, so BuildDefaultMap builds one from the label's objects,
                    ' adds it to this fresh dsMap and writes it to MapFileName.
                    Call Me.BuildDefaultMap()
                End If


                ' Without a Map table, non-graphic objects show their own names as placeholders,
                ' and UserEditModeAry stays empty.
                If dsMap.Tables("Map") Is Nothing Then
                    For Each LabelObject As ILabelObject In dymoSDKLabel.GetLabelObjects()
                        Select Case LabelObject.Type
                            Case TypeObject.TEXT
                                dymoSDKLabel.UpdateLabelObject(LabelObject, LabelObject.Name)
                            Case TypeObject.ADDRESS
                                dymoSDKLabel.UpdateLabelObject(LabelObject, LabelObject.Name)
                            Case TypeObject.BARCODE
                                dymoSDKLabel.UpdateLabelObject(LabelObject, LabelObject.Name)
                            Case TypeObject.EMPLOYEE_NAME_AND_ADDRESS
                                dymoSDKLabel.UpdateLabelObject(LabelObject, LabelObject.Name)
                            Case TypeObject.GRAPHIC
                                ' Ignore
                            Case TypeObject.IMAGE
                                ' Ignore
                            Case TypeObject.SHAPE
                                ' Ignore
                            Case Else
                                dymoSDKLabel.UpdateLabelObject(LabelObject, LabelObject.Name)
                        End Select

                    Next


                Else
                    For Each LabelObject As ILabelObject In dymoSDKLabel.GetLabelObjects()
                        ' Get the mapped value for the label object and replace its text
                        Dim UpdateValue As String = Nothing
                        Select Case LabelObject.Type
                            Case TypeObject.TEXT
                                ' A Nothing value leaves the object's designed text untouched,
                                ' while an empty string clears it. The pair is recorded either way
                                ' so that frmEdit sees every object.
                                UpdateValue = GetObjectValue(LabelObject)
                                If Not UpdateValue Is Nothing Then
                                    dymoSDKLabel.UpdateLabelObject(LabelObject, UpdateValue)
                                End If
                                UserEditModeAry.Add(New ObjectNamed(UpdateValue, LabelObject.Name))

                            Case TypeObject.ADDRESS
                                UpdateValue = GetObjectValue(LabelObject)
                                If Not UpdateValue Is Nothing Then
                                    dymoSDKLabel.UpdateLabelObject(LabelObject, UpdateValue)
                                End If
                                UserEditModeAry.Add(New ObjectNamed(UpdateValue, LabelObject.Name))

                            Case TypeObject.BARCODE
                                UpdateValue = GetObjectValue(LabelObject)
                                If Not UpdateValue Is Nothing Then
                                    dymoSDKLabel.UpdateLabelObject(LabelObject, UpdateValue)
                                End If
                                UserEditModeAry.Add(New ObjectNamed(UpdateValue, LabelObject.Name))

                            Case TypeObject.EMPLOYEE_NAME_AND_ADDRESS
                                UpdateValue = GetObjectValue(LabelObject)
                                If Not UpdateValue Is Nothing Then
                                    dymoSDKLabel.UpdateLabelObject(LabelObject, UpdateValue)
                                End If
                                UserEditModeAry.Add(New ObjectNamed(UpdateValue, LabelObject.Name))

                            ' Graphics, images and shapes are never filled. They still get an
                            ' empty pair, which keeps the list in step with the label's objects.
                            Case TypeObject.GRAPHIC
                                ' Ignore
                                UserEditModeAry.Add(New ObjectNamed("", LabelObject.Name))
                            Case TypeObject.IMAGE
                                ' Ignore
                                UserEditModeAry.Add(New ObjectNamed("", LabelObject.Name))
                            Case TypeObject.SHAPE
                                ' Ignore
                                UserEditModeAry.Add(New ObjectNamed("", LabelObject.Name))
                            Case Else
                                UpdateValue = GetObjectValue(LabelObject)
                                If Not UpdateValue Is Nothing Then
                                    dymoSDKLabel.UpdateLabelObject(LabelObject, UpdateValue)
                                End If
                                UserEditModeAry.Add(New ObjectNamed(UpdateValue, LabelObject.Name))

                        End Select

                    Next

                End If

                Dim bytes As Byte() = dymoSDKLabel.GetPreviewLabel()
                PictureBox1.Image = System.Drawing.Image.FromStream(New MemoryStream(bytes))

                ' Example: a label at C:\Labels\Ship.dymo gives the title Print 'Ship'.
                Me.Text = "Print '" & Computer.JustFileNameNoExt(LabelFileName) & "'"

                AddHandler cbolabels.SelectedIndexChanged, AddressOf cbolabels_SelectedIndexChanged
            End If

        Catch ex As Exception
            LogError.Write(ex, "Error UpdatePreview")
            MessageBox.Show(ex.Message, "ERROR UpdatePreview", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Finds the first map row whose ObjectName matches the label object's name and turns its
    ''' ReplaceType into text. Type 1 is cContact's address, type 2 the return address from the
    ''' user's own record, and types 3 and 4 the single field named in ReplaceValue. Type 5 and
    ''' anything else give Nothing. No matching row or an error also yields Nothing, meaning the
    ''' object stays as designed.
    ''' </summary>
    Private Function GetObjectValue(ByVal lblObject As ILabelObject) As String
        Try

            ' BuildDefaultMap creates the table as "map". DataTableCollection still finds it under
            ' "Map" through its case-insensitive fallback.
            If dsMap.Tables("Map") Is Nothing Then
                MessageBox.Show("Please click on the 'Build Map' buttom to map the Act fields onto the Dymo label.", "DYMO", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Returning the name shows it on the label as a placeholder.
                Return lblObject.Name
            End If


            ' Rows are scanned in order and the first match returns, so later rows with the same
            ' ObjectName are never used.
            For Each row As DataRow In dsMap.Tables("Map").Rows
                If row.Item("ObjectName") = lblObject.Name Then
                    ' ReplaceType is read with Convert.ToInt16, so both the Int32 that
                    ' BuildDefaultMap writes and a text value reloaded from XML are accepted.
                    Select Case Convert.ToInt16(row.Item("ReplaceType"))
                        Case 1
                            If lstContacts.SelectedItem Is Nothing Then
                                Return GetAddess(cContact, False)
                            Else
                                Return GetAddess(cContact, False)
                            End If
                        Case 2
                            ' Type 2 ignores cContact: it reads the address of the user's own
                            ' contact record, using the r-prefixed columns.
                            Return GetAddess(HostFramework.Contacts.GetMyRecord, True)
                        Case 3
                            ' A DBNull ReplaceValue means no field was chosen, and Nothing keeps
                            ' the object's design text. By contrast, a <SKIP> field name reaches
                            ' GetOtherField or GetDynamic and clears the object.
                            If row.Item("ReplaceValue") Is DBNull.Value Then
                                Return Nothing
                            Else
                                Return GetOtherField(cContact, row.Item("ReplaceValue"))
                            End If
                        Case 4
                            If row.Item("ReplaceValue") Is DBNull.Value Then
                                Return Nothing
                            Else
                                Return GetDynamic(cContact, row.Item("ReplaceValue"))
                            End If
                        Case 5
                            Return Nothing
                        Case Else
                            Return Nothing
                    End Select

                End If

            Next


        Catch ex As Exception
            LogError.Write(ex, "Error GetTextValue")
            MessageBox.Show(ex.Message, "ERROR GetTextValue", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Function GetAddess(ByVal ContactRecord As Act.Framework.Contacts.Contact, ByVal IsReturnAddress As Boolean) As String
        Dim OutOfSync As Boolean = False
        Try

            'Contact Record
            Dim cContact As ContactFieldDescriptor = Nothing
            Dim cCompay As ContactFieldDescriptor = Nothing
            Dim caddr1 As ContactFieldDescriptor = Nothing
            Dim caddr2 As ContactFieldDescriptor = Nothing
            Dim cCity As ContactFieldDescriptor = Nothing
            Dim cState As ContactFieldDescriptor = Nothing
            Dim cZipCode As ContactFieldDescriptor = Nothing

            Dim strAddress As String = String.Empty

            ' Only row 0 is read, so the address field choices apply to every label object.
            ' BuildDefaultMap writes the same address values into every row.
            Dim dr As DataRow = dsMap.Tables("Map").Rows(0)

            Dim sContact As String = String.Empty
            Dim sCompany As String = String.Empty
            Dim sAddr1 As String = String.Empty
            Dim sAddr2 As String = String.Empty
            Dim sCity As String = String.Empty
            Dim sState As String = String.Empty
            Dim sZipCode As String = String.Empty

            If IsReturnAddress Then
                ' A DBNull in any of these columns fails the conversion to String and ends in the
                ' outer Catch.
                sContact = dr.Item("rContact")
                sCompany = dr.Item("rCompany")
                sAddr1 = dr.Item("rAdddr1")
                sAddr2 = dr.Item("rAdddr2")
                sCity = dr.Item("rCity")
                sState = dr.Item("rState")
                sZipCode = dr.Item("rZipCode")

            Else
                sContact = dr.Item("Contact")
                sCompany = dr.Item("Company")
                sAddr1 = dr.Item("Adddr1")
                sAddr2 = dr.Item("Adddr2")
                sCity = dr.Item("City")
                sState = dr.Item("State")
                sZipCode = dr.Item("ZipCode")
            End If


            ' The map stores field names as displayed, and GetContactFieldDescriptorByANY turns
            ' each back into a descriptor. A Nothing result is treated as a field that can no
            ' longer be found.
            cContact = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(sContact, HostFramework)
            cCompay = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(sCompany, HostFramework)
            caddr1 = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(sAddr1, HostFramework)
            caddr2 = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(sAddr2, HostFramework)
            cCity = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(sCity, HostFramework)
            cState = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(sState, HostFramework)
            cZipCode = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(sZipCode, HostFramework)

            Try

                ' Unresolvable fields are rewritten as <SKIP> in the row and the map is saved
                ' after one warning. The locals still hold the old names, so this call goes on to
                ' use the Nothing descriptor, ends in the outer Catch and returns an empty string.
                ' The rewritten map takes effect from the next call.
                If sContact.ToUpper <> "<SKIP>" Then
                    If cContact Is Nothing Then
                        OutOfSync = True
                        If IsReturnAddress Then
                            dr.Item("rContact") = "<SKIP>"
                        Else
                            dr.Item("Contact") = "<SKIP>"
                        End If

                    End If
                End If

                If sCompany.ToUpper <> "<SKIP>" Then
                    If cCompay Is Nothing Then
                        OutOfSync = True
                        If IsReturnAddress Then
                            dr.Item("rCompany") = "<SKIP>"
                        Else
                            dr.Item("Company") = "<SKIP>"
                        End If
                    End If
                End If

                If sAddr1.ToUpper <> "<SKIP>" Then
                    If caddr1 Is Nothing Then
                        OutOfSync = True
                        If IsReturnAddress Then
                            dr.Item("rAdddr1") = "<SKIP>"
                        Else
                            dr.Item("Adddr1") = "<SKIP>"
                        End If
                    End If
                End If

                If sAddr2.ToUpper <> "<SKIP>" Then
                    If caddr2 Is Nothing Then
                        OutOfSync = True
                        If IsReturnAddress Then
                            dr.Item("rAdddr2") = "<SKIP>"
                        Else
                            dr.Item("Adddr2") = "<SKIP>"
                        End If
                    End If
                End If

                If sCity.ToUpper <> "<SKIP>" Then
                    If cCity Is Nothing Then
                        OutOfSync = True
                        If IsReturnAddress Then
                            dr.Item("rCity") = "<SKIP>"
                        Else
                            dr.Item("City") = "<SKIP>"
                        End If
                    End If
                End If

                If sState.ToUpper <> "<SKIP>" Then
                    If cState Is Nothing Then
                        OutOfSync = True
                        If IsReturnAddress Then
                            dr.Item("rState") = "<SKIP>"
                        Else
                            dr.Item("State") = "<SKIP>"
                        End If
                    End If
                End If

                If sZipCode.ToUpper <> "<SKIP>" Then
                    If cZipCode Is Nothing Then
                        OutOfSync = True
                        If IsReturnAddress Then
                            dr.Item("rZipCode") = "<SKIP>"
                        Else
                            dr.Item("ZipCode") = "<SKIP>"
                        End If
                    End If

                End If

                ' The warning names no field, and the cleared entries are saved to MapFileName
                ' straight away.
                If OutOfSync Then
                    MessageBox.Show("Some fields could not be located." & vbCr & vbCr & " Please use the 'Build Map' button, then click 'Edit Address'", "Out-Of-Sync", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    dsMap.WriteXml(MapFileName)

                End If

            Catch ex As Exception

            End Try


            ' Example with cr1 and cr2 both TRUE: the name and the company each end with a line
            ' break. With cr1 FALSE, the company follows the name on the same line after a space.
            If sContact.ToUpper <> "<SKIP>" Then
                If Not cContact.GetValue(ContactRecord) Is DBNull.Value Then
                    If Not cContact.GetValue(ContactRecord) = String.Empty Then
                        strAddress = strAddress + cContact.GetValue(ContactRecord) + IIf(dr.Item("cr1").ToString.ToUpper = "TRUE", Environment.NewLine, " ")
                    End If
                End If
            End If

            If sCompany.ToUpper <> "<SKIP>" Then
                If Not cCompay.GetValue(ContactRecord) Is DBNull.Value Then
                    If Not cCompay.GetValue(ContactRecord) = String.Empty Then
                        strAddress = strAddress + cCompay.GetValue(ContactRecord) + IIf(dr.Item("cr2").ToString.ToUpper = "TRUE", Environment.NewLine, " ")
                    End If
                End If
            End If

            If sAddr1.ToUpper <> "<SKIP>" Then
                ' Only the exact text FALSE keeps the two street lines apart. Any other value,
                ' including an unset key, takes the joined branch that puts both on one line.
                If Preferences.GetValue("Dymo.TwoFieldonSameLine") = "FALSE" Then
                    If Not caddr1.GetValue(ContactRecord) Is DBNull.Value Then
                        If Not String.IsNullOrEmpty(caddr1.GetValue(ContactRecord)) Then
                            strAddress = strAddress + caddr1.GetValue(ContactRecord) + IIf(dr.Item("cr3").ToString.ToUpper = "TRUE", Environment.NewLine, " ")
                        End If
                    End If

                    If sAddr2.ToUpper <> "<SKIP>" Then
                        If Not caddr2.GetValue(ContactRecord) Is DBNull.Value Then
                            If Not String.IsNullOrEmpty(caddr2.GetValue(ContactRecord)) Then
                                strAddress = strAddress + caddr2.GetValue(ContactRecord) + IIf(dr.Item("cr4").ToString.ToUpper = "TRUE", Environment.NewLine, " ")
                            End If
                        End If
                    End If

                Else
                    Dim sAddr_1 As String = Nothing
                    Dim sAddr_2 As String = Nothing

                    If Not caddr1.GetValue(ContactRecord) Is DBNull.Value Then
                        If Not String.IsNullOrEmpty(caddr1.GetValue(ContactRecord)) Then
                            sAddr_1 = caddr1.GetValue(ContactRecord)
                        End If
                    End If

                    If sAddr2.ToUpper <> "<SKIP>" Then
                        If Not caddr2.GetValue(ContactRecord) Is DBNull.Value Then
                            If Not String.IsNullOrEmpty(caddr2.GetValue(ContactRecord)) Then
                                sAddr_2 = caddr2.GetValue(ContactRecord)
                            End If
                        End If
                    End If

                    ' Joined form: 12 Main St and Suite 4 give "12 Main St, Suite 4" followed by
                    ' the cr3 separator. If only one is present it appears alone, and if neither
                    ' is present nothing is added.
                    If sAddr_1 Is Nothing And sAddr_2 Is Nothing Then
                        'Do nothing
                    ElseIf Not sAddr_1 Is Nothing And sAddr_2 Is Nothing Then
                        strAddress = strAddress + sAddr_1 + IIf(dr.Item("cr3").ToString.ToUpper = "TRUE", Environment.NewLine, " ")
                    ElseIf sAddr_1 Is Nothing And Not sAddr_2 Is Nothing Then
                        strAddress = strAddress + sAddr_2 + IIf(dr.Item("cr3").ToString.ToUpper = "TRUE", Environment.NewLine, " ")
                    ElseIf Not sAddr_1 Is Nothing And Not sAddr_2 Is Nothing Then
                        strAddress = strAddress + sAddr_1 + ", " + sAddr_2 + IIf(dr.Item("cr3").ToString.ToUpper = "TRUE", Environment.NewLine, " ")
                    End If
                End If
            End If

            ' City, state and zip form the last line, each with its own trailing separator.
            ' Springfield, IL and 62701 give "Springfield, IL 62701 " with a trailing space. An
            ' empty city drops its comma, giving "IL 62701 ".
            Dim sCity_Part As String = String.Empty
            Dim sState_Part As String = String.Empty
            Dim sZip_Part As String = String.Empty

            If sCity.ToUpper <> "<SKIP>" Then
                If Not cCity.GetValue(ContactRecord) Is DBNull.Value Then
                    If Not String.IsNullOrEmpty(cCity.GetValue(ContactRecord)) Then
                        sCity_Part = cCity.GetValue(ContactRecord) + ", "
                    End If
                End If
            End If

            If sState.ToUpper <> "<SKIP>" Then
                If Not cState.GetValue(ContactRecord) Is DBNull.Value Then
                    If Not String.IsNullOrEmpty(cState.GetValue(ContactRecord)) Then
                        sState_Part = cState.GetValue(ContactRecord) + " "
                    End If
                End If
            End If

            If sZipCode.ToUpper <> "<SKIP>" Then
                If Not cZipCode.GetValue(ContactRecord) Is DBNull.Value Then
                    If Not String.IsNullOrEmpty(cZipCode.GetValue(ContactRecord)) Then
                        sZip_Part = cZipCode.GetValue(ContactRecord) + " "
                    End If
                End If
            End If

            strAddress = strAddress + sCity_Part + sState_Part + sZip_Part
            Return strAddress


        Catch ex As Exception
            ' When fields were out of sync the warning has already been shown, so this expected
            ' failure quietly returns an empty string. Other errors are shown and then also fall
            ' through to an empty string.
            If OutOfSync Then
                Return ""
            Else
                MessageBox.Show(ex.Message, "ERROR GetAddess", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        End Try

        Return ""


    End Function

    ''' <summary>
    ''' Returns the value of the contact field whose name is stored in the map. It returns an empty
    ''' string when the name is &lt;SKIP&gt;, the value is DBNull or empty, or the lookup fails.
    ''' That empty string clears the label object, unlike the Nothing that GetObjectValue uses for
    ''' unmapped ones.
    ''' </summary>
    Private Function GetOtherField(ByVal ContactRecord As Act.Framework.Contacts.Contact, ByVal fieldname As String) As String
        Try
            If Not fieldname.ToUpper = "<SKIP>" Then

                Dim UserdefinedField As ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(fieldname, HostFramework)
                If Not UserdefinedField.GetValue(ContactRecord) Is DBNull.Value Then
                    If Not String.IsNullOrEmpty(UserdefinedField.GetValue(ContactRecord)) Then
                        Return UserdefinedField.GetValue(ContactRecord)
                    End If
                End If
            Else
                Return String.Empty
            End If


        Catch ex As Exception
            LogError.Write(ex, "Error GetOtherField")
            MessageBox.Show(ex.Message, "ERROR GetOtherField", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ""

    End Function

    ''' <summary>
    ''' Same lookup and fallbacks as GetOtherField. It serves ReplaceType 4, while GetOtherField
    ''' serves type 3.
    ''' </summary>
    Private Function GetDynamic(ByVal ContactRecord As Act.Framework.Contacts.Contact, ByVal fieldname As String) As String
        Try
            If Not fieldname.ToUpper = "<SKIP>" Then

                Dim UserdefinedField As ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(fieldname, HostFramework)
                If Not UserdefinedField.GetValue(ContactRecord) Is DBNull.Value Then
                    If Not String.IsNullOrEmpty(UserdefinedField.GetValue(ContactRecord)) Then
                        Return UserdefinedField.GetValue(ContactRecord)
                    End If
                End If
            Else
                Return String.Empty
            End If


        Catch ex As Exception
            LogError.Write(ex, "Error GetDynamic")
            MessageBox.Show(ex.Message, "ERROR GetDynamic", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ""

    End Function

    ''' <summary>
    ''' Makes sure a map exists for the current label. An existing file is read and, if needed,
    ''' upgraded with the cr1..cr4 columns. Otherwise a new "map" table is built with one row per
    ''' label object: the replace type is guessed from the object's name, and both the recipient and
    ''' return address columns get standard business address fields. Errors are only logged.
    ''' </summary>
    Private Sub BuildDefaultMap()
        Try

            If File.Exists(MapFileName) Then
                ' An existing map replaces whatever dsMap held.
                dsMap = New DataSet
                dsMap.ReadXml(MapFileName)

                If dsMap.Tables(0).Columns("cr1") Is Nothing Then
                    dsMap.Tables(0).Columns.Add("cr1", System.Type.GetType("System.String"))
                    dsMap.Tables(0).Columns.Add("cr2", System.Type.GetType("System.String"))
                    dsMap.Tables(0).Columns.Add("cr3", System.Type.GetType("System.String"))
                    dsMap.Tables(0).Columns.Add("cr4", System.Type.GetType("System.String"))

                    dsMap.Tables(0).Rows(0).Item("cr1") = True
                    dsMap.Tables(0).Rows(0).Item("cr2") = True
                    dsMap.Tables(0).Rows(0).Item("cr3") = True
                    dsMap.Tables(0).Rows(0).Item("cr4") = True


                    dsMap.WriteXml(MapFileName)
                End If

            Else
                ' The columns read by GetObjectValue and GetAddess are: ObjectName, ReplaceType
                ' and ReplaceValue per object; seven recipient address field names; seven
                ' r-prefixed return address names; and the cr1..cr4 line-break flags.
                Dim dtMap As New DataTable("map")
                dtMap.Columns.Add("ObjectName", System.Type.GetType("System.String"))
                dtMap.Columns.Add("ReplaceType", System.Type.GetType("System.Int32"))
                dtMap.Columns.Add("ReplaceValue", System.Type.GetType("System.String"))
                dtMap.Columns.Add("Contact", System.Type.GetType("System.String"))
                dtMap.Columns.Add("Company", System.Type.GetType("System.String"))
                dtMap.Columns.Add("Adddr1", System.Type.GetType("System.String"))
                dtMap.Columns.Add("Adddr2", System.Type.GetType("System.String"))
                dtMap.Columns.Add("City", System.Type.GetType("System.String"))
                dtMap.Columns.Add("State", System.Type.GetType("System.String"))
                dtMap.Columns.Add("ZipCode", System.Type.GetType("System.String"))
                dtMap.Columns.Add("rContact", System.Type.GetType("System.String"))
                dtMap.Columns.Add("rCompany", System.Type.GetType("System.String"))
                dtMap.Columns.Add("rAdddr1", System.Type.GetType("System.String"))
                dtMap.Columns.Add("rAdddr2", System.Type.GetType("System.String"))
                dtMap.Columns.Add("rCity", System.Type.GetType("System.String"))
                dtMap.Columns.Add("rState", System.Type.GetType("System.String"))
                dtMap.Columns.Add("rZipCode", System.Type.GetType("System.String"))
                dtMap.Columns.Add("cr1", System.Type.GetType("System.String"))
                dtMap.Columns.Add("cr2", System.Type.GetType("System.String"))
                dtMap.Columns.Add("cr3", System.Type.GetType("System.String"))
                dtMap.Columns.Add("cr4", System.Type.GetType("System.String"))


                ' dsMap must not already hold a table named map. UpdatePreview hands over a fresh
                ' DataSet before calling this.
                dsMap.Tables.Add(dtMap)

                For Each LabelObject As ILabelObject In dymoSDKLabel.GetLabelObjects()

                    Dim dr As DataRow = dsMap.Tables("Map").NewRow
                    dr.Item("ObjectName") = LabelObject.Name
                    ' Names are compared upper-cased, exact names first and substrings last.
                    ' Return Address gives type 2, Bottom Address type 1, TextObject3 type 1
                    ' (recipient) and AddressObject1 type 2. Any other name gets type 5, which
                    ' leaves the object as designed. GetObjectValue does not read the ReplaceValue
                    ' tokens for types 1 and 2.
                    If LabelObject.Name.ToUpper = "Top Address".ToUpper Then
                        dr.Item("ReplaceType") = 2
                        dr.Item("ReplaceValue") = "{RETURN ADDRESS}"
                    ElseIf LabelObject.Name.ToUpper = "Return Address".ToUpper Then
                        dr.Item("ReplaceType") = 2
                        dr.Item("ReplaceValue") = "{RETURN ADDRESS}"
                    ElseIf LabelObject.Name.ToUpper = "ReturnAddress".ToUpper Then
                        dr.Item("ReplaceType") = 2
                        dr.Item("ReplaceValue") = "{RETURN ADDRESS}"
                    ElseIf LabelObject.Name.ToUpper = "Address".ToUpper Then
                        dr.Item("ReplaceType") = 1
                        dr.Item("ReplaceValue") = "{ADDRESS}"
                    ElseIf LabelObject.Name.ToUpper = "Bottom Address".ToUpper Then
                        dr.Item("ReplaceType") = 1
                        dr.Item("ReplaceValue") = "{ADDRESS}"
                    ElseIf LabelObject.Name.ToUpper.Contains("TextObject".ToUpper) Then
                        dr.Item("ReplaceType") = 1
                        dr.Item("ReplaceValue") = "{ADDRESS}"
                    ElseIf LabelObject.Name.ToUpper.Contains("AddressObject".ToUpper) Then
                        dr.Item("ReplaceType") = 2
                        dr.Item("ReplaceValue") = "{RETURN}"
                    Else
                        dr.Item("ReplaceType") = 5
                        dr.Item("ReplaceValue") = ""
                    End If

                    Dim cContact As ContactFieldDescriptor = Nothing
                    Dim cCompay As ContactFieldDescriptor = Nothing
                    Dim caddr1 As ContactFieldDescriptor = Nothing
                    Dim caddr2 As ContactFieldDescriptor = Nothing
                    Dim cCity As ContactFieldDescriptor = Nothing
                    Dim cState As ContactFieldDescriptor = Nothing
                    Dim cZipCode As ContactFieldDescriptor = Nothing

                    ' Standard business address fields are looked up by internal column name, and
                    ' the map stores their display names. Any field that is missing becomes
                    ' <Skip>, which GetAddess treats the same as <SKIP>.
                    cContact = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FULLNAME", True)
                    cCompay = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.COMPANYNAME", True)
                    caddr1 = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_LINE1", True)
                    caddr2 = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_LINE2", True)
                    cCity = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True)
                    cState = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True)
                    cZipCode = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True)

                    If cContact Is Nothing Then
                        dr.Item("Contact") = "<Skip>"
                        dr.Item("rContact") = "<Skip>"
                    Else
                        dr.Item("Contact") = cContact.DisplayName
                        dr.Item("rContact") = cContact.DisplayName
                    End If

                    If cCompay Is Nothing Then
                        dr.Item("Company") = "<Skip>"
                        dr.Item("rCompany") = "<Skip>"
                    Else
                        dr.Item("Company") = cCompay.DisplayName
                        dr.Item("rCompany") = cCompay.DisplayName
                    End If

                    If caddr1 Is Nothing Then
                        dr.Item("Adddr1") = "<Skip>"
                        dr.Item("rAdddr1") = "<Skip>"
                    Else
                        dr.Item("Adddr1") = caddr1.DisplayName
                        dr.Item("rAdddr1") = caddr1.DisplayName
                    End If

                    If caddr2 Is Nothing Then
                        dr.Item("Adddr2") = "<Skip>"
                        dr.Item("rAdddr2") = "<Skip>"
                    Else
                        dr.Item("Adddr2") = caddr2.DisplayName
                        dr.Item("rAdddr2") = caddr2.DisplayName
                    End If


                    If cCity Is Nothing Then
                        dr.Item("City") = "<Skip>"
                        dr.Item("rCity") = "<Skip>"
                    Else
                        dr.Item("City") = cCity.DisplayName
                        dr.Item("rCity") = cCity.DisplayName
                    End If


                    If cState Is Nothing Then
                        dr.Item("State") = "<Skip>"
                        dr.Item("rState") = "<Skip>"
                    Else
                        dr.Item("State") = cState.DisplayName
                        dr.Item("rState") = cState.DisplayName
                    End If

                    If cZipCode Is Nothing Then
                        dr.Item("ZipCode") = "<Skip>"
                        dr.Item("rZipCode") = "<Skip>"
                    Else
                        dr.Item("ZipCode") = cZipCode.DisplayName
                        dr.Item("rZipCode") = cZipCode.DisplayName
                    End If

                    ' All four parts start out ending their own lines.
                    dr.Item("cr1") = "TRUE"
                    dr.Item("cr2") = "TRUE"
                    dr.Item("cr3") = "TRUE"
                    dr.Item("cr4") = "TRUE"

                    ' Zip override: the first of Zip Code, Postal Code and Zip that resolves is
                    ' stored, with the first written as ZIP Code. If none resolves, the postal
                    ' code display name found above stays.
                    Dim czip As ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("Zip Code", HostFramework)
                    If Not czip Is Nothing Then
                        dr.Item("ZipCode") = "ZIP Code"
                        dr.Item("rZipCode") = "ZIP Code"
                    Else
                        czip = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("Postal Code", HostFramework)
                        If Not czip Is Nothing Then
                            dr.Item("ZipCode") = "Postal Code"
                            dr.Item("rZipCode") = "Postal Code"
                        Else
                            czip = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("Zip", HostFramework)
                            If Not czip Is Nothing Then
                                dr.Item("ZipCode") = "Zip"
                                dr.Item("rZipCode") = "Zip"
                            End If
                        End If

                    End If

                    ' One row per label object, each with the same address columns.
                    dsMap.Tables("Map").Rows.Add(dr)
                Next


            End If


            ' WriteSchema stores the column types, so ReplaceType comes back as Int32 when the
            ' file is read.
            dsMap.WriteXml(MapFileName, XmlWriteMode.WriteSchema)

        Catch ex As Exception
            LogError.Write(ex, "Error BuildDefaultMap")
        End Try

    End Sub

    ''' <summary>
    ''' Opens frmMap for the current label after making sure its map file exists. The dialog gets a
    ''' one-row sample table whose columns are the display names of every field of the current
    ''' record type (contact, company, group or opportunity), with values from the current record.
    ''' The preview is refreshed afterwards whether or not the dialog was confirmed.
    ''' </summary>
    Private Sub BuildMap()
        Try
            ' Guarantees that MapFileName exists before frmMap is given it.
            Call BuildDefaultMap()

            Dim UserMap As New DataSet
            Dim dtMap As New DataTable("label")

            Dim dr As DataRow = dtMap.NewRow

            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView", "Act.UI.IContactListView"

                    ' Update() is called on the current record before its values are read into the
                    ' sample row.
                    If Not HostApplication.ApplicationState.CurrentContact Is Nothing Then
                        HostApplication.ApplicationState.CurrentContact.Update()
                    End If

                    For Each Fld As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors

                        ' Columns.Add rejects a display name that is already used (compared
                        ' case-insensitively). That ends in the Catch below without opening the
                        ' dialog.
                        dtMap.Columns.Add(Fld.DisplayName, System.Type.GetType("System.String"))
                        dr(Fld.DisplayName) = Fld.GetValue(HostApplication.ApplicationState.CurrentContact)
                    Next

                Case "Act.UI.ICompanyDetailView"

                    If Not HostApplication.ApplicationState.CurrentCompany Is Nothing Then
                        HostApplication.ApplicationState.CurrentCompany.Update()
                    End If

                    For Each Fld As CompanyFieldDescriptor In HostFramework.Companies.GetFieldDescriptors

                        dtMap.Columns.Add(Fld.DisplayName, System.Type.GetType("System.String"))
                        dr(Fld.DisplayName) = Fld.GetValue(HostApplication.ApplicationState.CurrentCompany)

                    Next

                Case "Act.UI.IGroupDetailView"
                    If Not HostApplication.ApplicationState.CurrentGroup Is Nothing Then
                        HostApplication.ApplicationState.CurrentGroup.Update()
                    End If


                    For Each Fld As GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors

                        dtMap.Columns.Add(Fld.DisplayName, System.Type.GetType("System.String"))
                        dr(Fld.DisplayName) = Fld.GetValue(HostApplication.ApplicationState.CurrentGroup)

                    Next

                Case "Act.UI.IOpportunityDetailView"

                    If Not HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
                        HostApplication.ApplicationState.CurrentOpportunity.Update()
                    End If

                    For Each Fld As OpportunityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors

                        dtMap.Columns.Add(Fld.DisplayName, System.Type.GetType("System.String"))
                        dr(Fld.DisplayName) = Fld.GetValue(HostApplication.ApplicationState.CurrentOpportunity)

                    Next


            End Select

            ' In any other view the table has no columns and one empty row.
            dtMap.Rows.Add(dr)
            UserMap.Tables.Add(dtMap)

            Dim map As New frmMap(dymoSDKLabel, UserMap, MapFileName, False, False)
            ' Only a confirmed dialog reloads the map. UpdatePreview then rebuilds dsMap from
            ' MapFileName anyway unless user edit mode is on.
            If map.ShowDialog = Windows.Forms.DialogResult.OK Then
                If File.Exists(MapFileName) Then
                    dsMap.ReadXml(MapFileName)
                End If
            End If


            Call UpdatePreview()
        Catch ex As Exception
            LogError.Write(ex, "Error BuildMap")
            MessageBox.Show(ex.Message, "ERROR BuildMap", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    Private Sub cbolabels_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Switching labels discards user edits so the new label is mapped fresh. The path is
            ' remembered for the next session.
            UserEditMode = False
            LabelFileName = CType(cbolabels.SelectedItem, ObjectNamed).Value
            Preferences.SetValue("Dymo.LastLabelUsed", LabelFileName)
            Call UpdatePreview()
        Catch ex As Exception
            LogError.Write(ex, "Error cbolabels_SelectedIndexChanged")
        End Try

    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Try
            ' The dialog starts in the current label's folder. The chosen file becomes the current
            ' label and is remembered for the next session.
            openFileDialog1.InitialDirectory = Computer.JustPath(LabelFileName)
            openFileDialog1.Filter = "Dymo Label(*.label; *.dymo)|*.label; *.dymo"

            If openFileDialog1.ShowDialog() = DialogResult.OK Then
                LabelFileName = openFileDialog1.FileName
                Preferences.SetValue("Dymo.LastLabelUsed", LabelFileName)
                Call UpdatePreview()

            End If

        Catch ex As Exception
            LogError.Write(ex, "Error BrowseBtn_Click")
            MessageBox.Show(ex.Message, "ERROR BrowseBtn_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnEdit_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnEdit.MouseDown
        ' A right-click opens the label file with whatever program Windows associates with its
        ' extension. Any other button edits the label through frmEdit.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Call System.Diagnostics.Process.Start(LabelFileName)
        Else
            EditLabel()
        End If
    End Sub

    Private Sub btnMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMap.Click
        Call BuildMap()
    End Sub

    Private Sub btnPreferences_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreferences.Click
        Try
            ' After the options dialog, the layout is saved and preferences are reloaded so that
            ' changed post-actions, label and tray settings take effect. The preview is then
            ' rebuilt.
            Dim options As New frmOptions(HostApplication, HostFramework, Preferences)
            options.ShowDialog()
            PreferencesSave()
            PreferencesLoad()
            UpdatePreview()
        Catch ex As Exception
            LogError.Write(ex, "Error btnPreferences_Click")
            MessageBox.Show(ex.Message, "ERROR btnPreferences_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the saved label, printer, tray and history settings into the form's fields and
    ''' controls. An unset CreateHistory key is treated as a first run and seeds the history
    ''' defaults: create a history of the named result type, with a fixed Regarding and an empty
    ''' note.
    ''' </summary>
    Private Sub PreferencesLoad()
        Try
            If Preferences.GetValue("Dymo.PostAction.CreateHistory") = "" Then
                Preferences.SetValue("Dymo.PostAction.CreateHistory", "TRUE")
                Preferences.SetValue("Dymo.PostAction.CreateHistory.Result", "Access")
                Preferences.SetValue("Dymo.PostAction.CreateHistory.Regarding", "Print DYMO label")
                Preferences.SetValue("Dymo.PostAction.CreateHistory.Note", "")
            End If

            If Preferences.GetValue("Dymo.LastLabelUsed") <> "" Then
                LabelFileName = Preferences.GetValue("Dymo.LastLabelUsed")
                ' The map path is derived the same way as in UpdatePreview, so the label and its
                ' map stay paired.
                MapFileName = Computer.JustPath(LabelFileName) & "\" & Computer.JustFileNameNoExt(LabelFileName) & ".ActMap"
            End If

            ' Empty when never saved, in which case DymoLabelWritersLoad picks the first printer.
            currentPrinter = Preferences.GetValue("Dymo.LastPrinterSelected")

            If Preferences.GetValue("Dymo.LastTraySelected") <> "" Then
                ' The value goes through Convert.ToInt64 into an Integer field. Non-numeric text,
                ' or a value beyond the Integer range, throws and lands in the Catch below,
                ' leaving the history settings unread.
                currentTray = Convert.ToInt64(Preferences.GetValue("Dymo.LastTraySelected"))
            End If

            If Preferences.GetValue("Dymo.PostAction.CreateHistory") = "TRUE" Then
                ' The history note box is shown only when history creation is on. Its text becomes
                ' the history's details in PrintLabel.
                txtNoteHistory.Text = Preferences.GetValue("Dymo.PostAction.CreateHistory.Note")
                lblHistoryDetails.Visible = True
                txtNoteHistory.Visible = True
            Else
                lblHistoryDetails.Visible = False
                txtNoteHistory.Visible = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "Error PreferencesLoad")
            MessageBox.Show(ex.Message, "ERROR PreferencesLoad", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Stores location, size and the maximized flag under keys prefixed with the form's Name, which
    ''' are the keys the Load handler reads back.
    ''' </summary>
    Private Sub PreferencesSave()
        Try
            Dim strPrefix As String
            strPrefix = Me.Name

            Preferences.SetValue(strPrefix & ".X", Me.Location.X)
            Preferences.SetValue(strPrefix & ".Y", Me.Location.Y)
            Preferences.SetValue(strPrefix & ".Width", Me.Size.Width)
            Preferences.SetValue(strPrefix & ".Height", Me.Size.Height)
            ' Stored as TRUE or FALSE, matching the Load handler's test for TRUE.
            Preferences.SetValue(strPrefix & ".Maximized", IIf(Me.WindowState = FormWindowState.Maximized, "TRUE", "FALSE"))

        Catch ex As Exception
            LogError.Write(ex, "Error PreferencesSave")
            MessageBox.Show(ex.Message, "ERROR PreferencesSave", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub cboPrinters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLabelPrinters.SelectedIndexChanged
        ' Stores the chosen printer name, then sets up the trays for it.
        Preferences.SetValue("Dymo.LastPrinterSelected", cboLabelPrinters.SelectedItem)
        SetupTraySelection()
    End Sub
    ''' <summary>
    ''' Enables the tray combo only for a printer reporting IsTwinTurbo, then selects currentTray.
    ''' An index the combo cannot take throws and falls back to 0, and -1 is also turned into 0, so
    ''' a tray is selected whenever the combo has items.
    ''' </summary>
    Private Sub SetupTraySelection()
        Try
            cboTray.Enabled = False
            For Each thing As IPrinter In DymoSDK.Implementations.DymoPrinter.Instance.GetPrinters()
                If thing.Name = cboLabelPrinters.SelectedItem Then
                    If thing.IsTwinTurbo Then
                        cboTray.Enabled = True
                    End If
                End If
            Next

            Try
                ' Setting SelectedIndex raises cboTray_SelectedIndexChanged, which saves the tray.
                cboTray.SelectedIndex = currentTray
                If cboTray.SelectedIndex = -1 Then
                    cboTray.SelectedIndex = 0
                End If
            Catch ex As Exception
                cboTray.SelectedIndex = 0
            End Try

        Catch ex As Exception
            LogError.Write(ex, "Error SetupTraySelection")
            MessageBox.Show(ex.Message, "ERROR SetupTraySelection", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cboTray_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTray.SelectedIndexChanged
        ' The tray is saved as its index, and PreferencesLoad reads it back into currentTray.
        Preferences.SetValue("Dymo.LastTraySelected", cboTray.SelectedIndex)

    End Sub

    Private Sub lstContacts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only the preview follows the selection; printing still covers every tagged contact. The
        ' list box is bound to cContactList, so its index addresses the same contact there.
        cContact = cContactList.Item(lstContacts.SelectedIndex)
        UpdatePreview()

    End Sub


    ''' <summary>
    ''' Handles a double-click on the preview.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
        EditLabel()
    End Sub

    ''' <summary>
    ''' Shows frmEdit on the loaded label with the value/name pairs from the last mapping pass. On
    ''' OK, the returned list replaces UserEditModeAry and turns user edit mode on, or off when the
    ''' list comes back as Nothing, and the preview is redrawn. While edit mode is on, UpdatePreview
    ''' does not remap the label.
    ''' </summary>
    Private Sub EditLabel()
        Try
            Dim EditForm As New frmEdit(dymoSDKLabel, UserEditModeAry)

            If EditForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                UserEditModeAry = EditForm.UserEditModeAry

                If UserEditModeAry Is Nothing Then
                    UserEditMode = False
                Else
                    UserEditMode = True
                End If
                Call UpdatePreview()
            End If

        Catch ex As Exception
            LogError.Write(ex, "Error EditLabel")
            MessageBox.Show(ex.Message, "ERROR EditLabel", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
