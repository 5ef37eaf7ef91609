' Extends the Activities class with helpers for editing activities in the Act framework host, and
' defines owner-drawn menu items. The first time a picker form activates with a host framework
' present, up to eight contact fields are added to its contact list. EditActivityExtened opens one
' of two editors. Without an extended-entity manager it uses the host's own activity dialog.
' Otherwise it finds or creates the activity's linked extended record and opens a custom form,
' whose layout file path comes from the shared preference folder and the activity type name.
' InstallTemplates seeds such layout files from bundled templates, GetEditStyle maps a type name
' to an EditStyle through a rules table, and ACTMenusStyles holds two MenuItem subclasses that
' measure and paint themselves.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.DBNull
Imports System.IO
Imports Janus.Windows.Schedule
Imports Janus.Windows.GridEX
Imports ACT = Act.Framework
Imports ACTERP = Act.Framework.ERPActivities

Imports Act.Framework.ActFramework
Imports Act.Framework.Globals
Imports FrameworkDB = Act.Framework.Globals.DB
Imports Act.Framework.Items
Imports Act.Framework.Groups
Imports Act.Framework.Activities
Imports Act.Framework.Utilities.ImportManager
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.Framework.Entities


Partial Public Class Activities

    Enum EditStyle
        ACT
        Gallanex
    End Enum
    ''' <summary>
    ''' Handles Activated on a picker form. It detaches itself before adding columns, so the fields
    ''' are added on one activation only. When CommonPlugin.ACTFM is Nothing the handler stays
    ''' attached, and the next activation tries again.
    ''' </summary>
    Public Shared Sub oformPicker_Activated(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If Not CommonPlugin.ACTFM Is Nothing Then
                RemoveHandler DirectCast(sender, System.Windows.Forms.Form).Activated, AddressOf oformPicker_Activated
                Dim hostFramework = CommonPlugin.ACTFM
                ' The control's DataSource is cast to ContactList for every field added. Any other
                ' data source type raises an InvalidCastException, which is rethrown to the event
                ' raiser without logging.
                Dim contactsList = ACTAPPFunctions.FindControlByName("listFromGrid", sender)
                Dim fDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
                ' Each descriptor is looked up by its table.column name and appended only when the
                ' lookup returns one. A field the database doesn't know is skipped, and the rest
                ' are still added in this order.
                fDescriptor = hostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_LINE1", True)
                If Not fDescriptor Is Nothing Then CType(contactsList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fDescriptor)
                fDescriptor = hostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True)
                If Not fDescriptor Is Nothing Then CType(contactsList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fDescriptor)
                fDescriptor = hostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True)
                If Not fDescriptor Is Nothing Then CType(contactsList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fDescriptor)
                fDescriptor = hostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True)
                If Not fDescriptor Is Nothing Then CType(contactsList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fDescriptor)
                fDescriptor = hostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True)
                If Not fDescriptor Is Nothing Then CType(contactsList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fDescriptor)
                fDescriptor = hostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)
                If Not fDescriptor Is Nothing Then CType(contactsList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fDescriptor)
                fDescriptor = hostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL", True)
                If Not fDescriptor Is Nothing Then CType(contactsList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fDescriptor)
                fDescriptor = hostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.CATEGORY", True)
                If Not fDescriptor Is Nothing Then CType(contactsList.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fDescriptor)
            End If
        Catch ex As Exception
            Throw ex
        End Try


    End Sub
#Region "Edit Activity"
    Public Delegate Sub EventHandlerEntity(ByVal Activity As Act.Framework.Activities.Activity)

    ''' <summary>
    ''' Returns True only when an edit dialog closes with OK. Any exception is logged, and the
    ''' function then falls through to its default result, False.
    ''' </summary>
    Friend Shared Function EditActivityExtened(ByRef HostApplication As Act.UI.ActApplication, _
                                       ByVal HostFramework As Act.Framework.ActFramework, _
                                       ByVal EntityDataMode As EntityDataMode, _
                                       ByVal Activity As Act.Framework.Activities.Activity, _
                                       ByVal isNew As Boolean, _
                                       ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                       ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean
        Try
            Dim NewLicenseRowGuid As New Guid
            Dim cEntity As CustomSubEntityGallanex = Nothing
            If cEntityManagerExtended Is Nothing Then
                If HostApplication.UIActivityManager.EditActivity(Activity, False) = DialogResult.OK Then
                    Return True
                Else
                    Return False
                End If
            Else
                ' Looks up the row linking this activity to its extended record, passing the
                ' freshly created Guid in the child ID position for this first lookup.
                Dim RelationRow As DataRow = CustomSubEntityRelations.GetRelationRow(HostFramework, EntityDataMode, cEntityManagerRelation, Activity.ActivityId, ACTData.ACTTableName.TBL_ACTIVITY.ToString, NewLicenseRowGuid, ACTData.GALLANEX_EXTENDED_ACTIVITY, False)
                ' With no link yet, this creates the extended entity for the contact returned by
                ' GetMyRecord. Update saves it so it has a persistent ID, and then GetRelationRow
                ' runs again with that ID and its last argument set to True.
                If RelationRow Is Nothing Then
                    cEntity = CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, cEntityManagerExtended, HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord), Activity, cEntityManagerExtended, cEntityManagerRelation)
                    cEntity.Update()
                    RelationRow = CustomSubEntityRelations.GetRelationRow(HostFramework, EntityDataMode, cEntityManagerRelation, Activity.ActivityId, ACTData.ACTTableName.TBL_ACTIVITY.ToString, cEntity.ID, ACTData.GALLANEX_EXTENDED_ACTIVITY, True)
                Else
                    ' An existing link keeps the extended record's Guid in ChildEntityID, which is
                    ' parsed back to fetch the entity. A value that isn't a valid Guid throws, and
                    ' the Catch logs it.
                    Dim EntityGuid As New Guid(RelationRow("ChildEntityID").ToString)
                    cEntity = CustomSubEntity.GetCustomSubEntityByGuid(EntityGuid, cEntityManagerExtended)
                End If
                Dim CustomEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                CustomEntityList = CustomSubEntity.GetCustomSubEntityAsCustomEntityList(cEntity, cEntityManagerExtended)
                ' The edit form gets the entity both directly and as a list behind a
                ' BindingSource.
                Dim cEntitySource = New BindingSource With {.DataSource = CustomEntityList}
                Dim WPPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\"
                Dim SharePath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                Dim PreferencesView As New Preferences_View(WPPath, SharePath, HostFramework.CurrentDatabase, ACTData.GALLANEX_EXTENDED_ACTIVITY, True, String.Empty)
                Dim Pref = New Preferences_Impact(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                Dim _formOrder As String = String.Empty
                ' The layout file is chosen per activity type. Spaces become underscores before
                ' StripInvalidCharacters runs, so a type named "Sales Call" starts out as
                ' "Sales_Call". It ends in .dly under TOOLKITEXTENDED_ACTV in the shared
                ' preference folder.
                _formOrder = Pref.PreferenceFolderShared & "\TOOLKITEXTENDED_ACTV\" & Gallanex.Common.Utilities.Strings.StripInvalidCharacters(Activity.Type.Name.ToString.Replace(" ", "_"), "") & ".dly"

                Dim ProjectEdit As frmSubEntityItemEditGallanexActivities = Nothing
                ProjectEdit = New frmSubEntityItemEditGallanexActivities(HostApplication, HostFramework, Activity, isNew, ACTData.GALLANEX_EXTENDED_ACTIVITY, cEntityManagerExtended, cEntitySource, cEntity, Nothing, Nothing, Nothing, PreferencesView, Pref, Nothing, _formOrder)
                If Not ProjectEdit Is Nothing Then
                    ProjectEdit.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                    ProjectEdit.AutoScroll = True
                    ProjectEdit.ControlBox = True
                End If
                ' When the MultipleEditFormsSwitch preference is TRUE, the form opens modeless and
                ' owned by the host window. The function then returns False at once, so the caller
                ' never sees an OK result, and the form isn't disposed here. Any other value gives
                ' a modal dialog, which is disposed after it closes.
                If Pref.GetValue("MultipleEditFormsSwitch") = "TRUE" Then
                    ProjectEdit.Show(HostApplication)
                    Return False
                Else
                    Dim dlgResult As DialogResult = ProjectEdit.ShowDialog()
                    ProjectEdit.Dispose()
                    If dlgResult = DialogResult.OK Then
                        Return True
                    Else
                        Return False
                    End If

                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "EditActivityExtened")
        End Try
    End Function

    ''' <summary>
    ''' Makes sure a layout file exists at DLYLayoutFileName and returns its path. An existing file
    ''' is returned untouched; otherwise a bundled template chosen from the activity name is copied
    ''' there. The result is String.Empty when no template file exists, and Nothing when the check
    ''' or copy throws.
    ''' </summary>
    Public Shared Function InstallTemplates(ByVal DLYLayoutFileName As String, ByVal ActivityName As String) As String
        Try
            If File.Exists(DLYLayoutFileName) = False Then
                Dim DLYStartingFileName As String = String.Empty
                ' The tests run in this order on the upper-cased name, and the first match wins.
                ' "Phone Call" and "Call Meeting" both get the Call template, and a name matching
                ' nothing, such as "Demo", gets the Meeting template.
                If ActivityName.ToUpper.Contains("CALL") Then
                    DLYStartingFileName = System.Windows.Forms.Application.StartupPath & "\\Plugins\" & "Gallanex Computing" & "\CalendarTemplates\TOOLKITEXTENDED_ACTV.Call.dly"
                ElseIf ActivityName.ToUpper.Contains("APPOINTMENT") Then
                    DLYStartingFileName = System.Windows.Forms.Application.StartupPath & "\\Plugins\" & "Gallanex Computing" & "\CalendarTemplates\TOOLKITEXTENDED_ACTV.Appointment.dly"
                ElseIf ActivityName.ToUpper.Contains("MEETING") Then
                    DLYStartingFileName = System.Windows.Forms.Application.StartupPath & "\\Plugins\" & "Gallanex Computing" & "\CalendarTemplates\TOOLKITEXTENDED_ACTV.Meeting.dly"
                ElseIf ActivityName.ToUpper.Contains("TO-DO") Then
                    DLYStartingFileName = System.Windows.Forms.Application.StartupPath & "\\Plugins\" & "Gallanex Computing" & "\CalendarTemplates\TOOLKITEXTENDED_ACTV.To-Do.dly"
                ElseIf ActivityName.ToUpper.Contains("VACATION") Then
                    DLYStartingFileName = System.Windows.Forms.Application.StartupPath & "\\Plugins\" & "Gallanex Computing" & "\CalendarTemplates\TOOLKITEXTENDED_ACTV.Vacation.dly"
                ElseIf ActivityName.ToUpper.Contains("PERSONAL") Then
                    DLYStartingFileName = System.Windows.Forms.Application.StartupPath & "\\Plugins\" & "Gallanex Computing" & "\CalendarTemplates\TOOLKITEXTENDED_ACTV.Personal_Activity.dly"
                Else
                    DLYStartingFileName = System.Windows.Forms.Application.StartupPath & "\\Plugins\" & "Gallanex Computing" & "\CalendarTemplates\TOOLKITEXTENDED_ACTV.Meeting.dly"
                End If
                If System.IO.File.Exists(DLYStartingFileName) = True Then
                    ' File.Copy doesn't overwrite here; it is reached only when the target was
                    ' absent at the first check.
                    System.IO.File.Copy(DLYStartingFileName, DLYLayoutFileName)
                    Return DLYLayoutFileName
                Else
                    ' When the chosen template file is missing, the Call template is tried as a
                    ' second source before giving up.
                    DLYStartingFileName = System.Windows.Forms.Application.StartupPath & "\\Plugins\" & "Gallanex Computing" & "\CalendarTemplates\TOOLKITEXTENDED_ACTV.Call.dly"
                    If System.IO.File.Exists(DLYStartingFileName) = True Then
                        System.IO.File.Copy(DLYStartingFileName, DLYLayoutFileName)
                        Return DLYLayoutFileName
                    End If
                    Return String.Empty
                End If
            Else
                Return DLYLayoutFileName
            End If
        Catch ex As Exception
            LogError.Write(ex, "InstallTemplates")
        End Try

        Return Nothing
    End Function
    ''' <summary>
    ''' Returns Gallanex only when the first "Rules" row whose Column2 matches the type name
    ''' (ignoring case) has isEnabled set. No match, or any error reading the table, gives ACT.
    ''' </summary>
    Public Shared Function GetEditStyle(ByVal odsTypesEditForms As DataSet, _
                                    ByVal ActivityTypeName As String) As EditStyle

        Try

            For Each dr As DataRow In odsTypesEditForms.Tables("Rules").Rows
                If dr("Column2") IsNot DBNull.Value AndAlso dr("Column2").ToString.ToUpper = ActivityTypeName.ToString.ToUpper Then
                    ' isEnabled is compared late-bound. A value that can't convert, such as
                    ' DBNull, throws and lands in the Catch, which gives ACT.
                    If dr("isEnabled") = True Then
                        Return EditStyle.Gallanex
                    Else
                        Return EditStyle.ACT
                    End If
                End If
            Next
            Return EditStyle.ACT
        Catch ex As Exception
            LogError.Write(ex, "GetEditStyle")
        End Try
        ' Reached only after an error has been logged.
        Return EditStyle.ACT
    End Function
#End Region


End Class
''' <summary>
''' Holds the owner-drawn menu item types and has no members of its own.
''' </summary>
Public Class ACTMenusStyles
    ''' <summary>
    ''' A menu item that paints itself with a white body and a 24-pixel left strip holding its icon
    ''' or a check mark. When selected it shows a translucent blue box instead.
    ''' </summary>
    Class IconMenuItem
        Inherits MenuItem

        Private m_Icon As Icon
        Private m_Font As Font
        Private m_Checked As Boolean = False
        Private m_Tag As String
        Private m_Field As String

        Public Sub New(ByVal text As String, ByVal icon As Icon, ByVal onClick As EventHandler, ByVal shortcut As Shortcut)
            MyBase.New(text, onClick, shortcut)

            ' Cela est nécessaire car seul le MenuItem
            ' parent dessine chacun de ses enfants
            Me.OwnerDraw = True

            ' Dessine les items MenuItem avec cette police
            m_Font = New Font("Tahoma", 8.0!, FontStyle.Regular, _
                GraphicsUnit.Point, (CType(204, Byte)))

            ' The item takes ownership of this icon, which Dispose releases. Items disposed
            ' separately shouldn't share one Icon instance.
            m_Icon = icon
        End Sub

        ''' <summary>
        ''' Releases the font and icon, clearing both fields, before the base disposal.
        ''' </summary>
        Public Overloads Sub Dispose()
            If m_Font IsNot Nothing Then
                m_Font.Dispose()
            End If
            m_Font = Nothing
            If m_Icon IsNot Nothing Then
                m_Icon.Dispose()
            End If
            m_Icon = Nothing
            MyBase.Dispose()
        End Sub

        Public Property Icon() As Icon
            Get
                Return m_Icon
            End Get
            Set(ByVal value As Icon)
                m_Icon = value
            End Set
        End Property

        ''' <summary>
        ''' Forwards to the base Checked property. OnDrawItem reads it to draw the check mark in
        ''' place of the icon.
        ''' </summary>
        Public Property isChecked() As Boolean
            Get
                Return Checked
            End Get
            Set(ByVal value As Boolean)
                Checked = value
            End Set
        End Property

        Public Property TagString() As String
            Get
                Return m_Tag
            End Get
            Set(ByVal value As String)
                m_Tag = value
            End Set
        End Property


        Public Property Field() As String
            Get
                Return m_Field
            End Get
            Set(ByVal value As String)
                m_Field = value
            End Set
        End Property

        ''' <summary>
        ''' Height is fixed at 22 pixels, and width is the measured text plus 20. It uses the same
        ''' StringFormat settings as OnDrawItem, so text measuring 80.6 pixels gives CInt 81 and a
        ''' width of 101.
        ''' </summary>
        Protected Overrides Sub OnMeasureItem(ByVal e As MeasureItemEventArgs)
            Dim oStringFormat As StringFormat = New StringFormat()
            oStringFormat.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
            oStringFormat.SetTabStops(60, New Single() {0})

            MyBase.OnMeasureItem(e)
            e.ItemHeight = 22
            e.ItemWidth = CInt(e.Graphics.MeasureString(Me.GetRealText(), m_Font, 10000, oStringFormat).Width) + 20

            oStringFormat.Dispose()
            oStringFormat = Nothing
        End Sub

        ''' <summary>
        ''' Builds the caption followed by a tab and the shortcut's name from the Keys type
        ''' converter. "Save" with Ctrl+S gives "Save", a tab, then "Ctrl+S", and the StringFormat
        ''' tab stop aligns that part.
        ''' </summary>
        Private Function AppendShortcut() As String
            Dim sDisplayEntry As String = MyBase.Text

            ' Ajouter le Raccourcis
            If MyBase.ShowShortcut And MyBase.Shortcut <> Shortcut.None Then
                Dim scModifers As Keys = CType(Shortcut, Keys)
                sDisplayEntry &= Convert.ToChar(9) & _
                TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(scModifers)
            End If

            Return sDisplayEntry
        End Function

        ''' <summary>
        ''' Paints the white background first, then either the selected look or the unselected
        ''' strip, then the black caption at 27 pixels from the left and 5 from the top, clear of
        ''' the strip. Any exception is swallowed, leaving whatever was already painted.
        ''' </summary>
        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            Try
                MyBase.OnDrawItem(e)

                ' Draw background of menu item
                Dim oBrush As Brush
                ' Brosse utilisée pour dessiner le texte de l'item.
                Dim fDisabled As Boolean
                Dim oStringFormat As StringFormat

                oBrush = New SolidBrush(Color.White)
                e.Graphics.FillRectangle(oBrush, e.Bounds)
                oBrush.Dispose()

                ' Dessiner la sélection rectangulaire de couleur de l'item(bleue)
                If (e.State And DrawItemState.Selected) <> 0 Then


                    Dim oRectImageSel As Rectangle = e.Bounds
                    oRectImageSel.Width = 24


                    ' Définir la zone de la sélection taille en dessous de la bande d'image
                    Dim oRectSel As Rectangle = e.Bounds
                    ' The highlight box is inset from the bounds. A 150 by 22 item at 0,0 gives a
                    ' box at 0,3 sized 148 by 18, filled with blue at alpha 100 and outlined in
                    ' solid blue.
                    Dim oRect As Rectangle = e.Bounds
                    oRect.Y = oRect.Y + 3
                    oRect.Width = oRect.Width - 2
                    oRect.Height = oRect.Height - 4

                    ' Marks that oBrush still holds the highlight brush, which is disposed after
                    ' the branch. The unselected branch disposes its own brush and leaves this
                    ' False.
                    fDisabled = True

                    ' Draw border color for element selected 
                    oBrush = New SolidBrush(Color.FromArgb(100, 122, 150, 222))

                    e.Graphics.FillRectangle(oBrush, oRect)

                    Using oPen As New Pen(Color.FromArgb(0, 0, 255))
                        e.Graphics.DrawRectangle(oPen, oRect)
                    End Using

                    ' Dessiner une marque à coté du menuItem si ce dernier est coché
                    If Me.isChecked Then
                        Using oCheckIcon As Icon = GetEmbeddedIcon("MenuChecked.ico")
                            e.Graphics.DrawIcon(oCheckIcon, e.Bounds.Left + 5, e.Bounds.Top + 5)
                        End Using
                    ElseIf m_Icon IsNot Nothing Then
                        ' Dessiner l'icone associée au MenuItem
                        e.Graphics.DrawIcon(m_Icon, e.Bounds.Left + 5, e.Bounds.Top + 5)
                    End If
                Else
                    ' When the item isn't selected, the left 24 pixels get the system control
                    ' colour as an icon strip, and the area from x+24 is filled white.
                    Dim oRectImage As Rectangle = e.Bounds
                    oRectImage.Width = 24

                    Dim oRect As Rectangle = e.Bounds
                    oRect.X = oRect.X + 24

                    ' 1 - fond lumineux
                    e.Graphics.FillRectangle(SystemBrushes.Control, oRectImage)

                    ' Dessiner une marque à coté du menuItem si ce dernier est coché
                    If Me.isChecked Then
                        Using oCheckIcon As Icon = GetEmbeddedIcon("MenuChecked.ico")
                            e.Graphics.DrawIcon(oCheckIcon, e.Bounds.Left + 5, e.Bounds.Top + 5)
                        End Using
                    ElseIf m_Icon IsNot Nothing Then
                        e.Graphics.DrawIcon(m_Icon, e.Bounds.Left + 5, e.Bounds.Top + 5)
                    End If

                    oBrush = SystemBrushes.Menu
                    oBrush = New SolidBrush(Color.White)
                    e.Graphics.FillRectangle(oBrush, oRect)
                    oBrush.Dispose()

                End If

                If fDisabled = True Then
                    oBrush.Dispose()
                End If
                oBrush = Nothing

                ' Dessiner le texte du MenuItem
                oStringFormat = New StringFormat()
                oStringFormat.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
                oStringFormat.SetTabStops(60, New Single() {0})

                oBrush = New SolidBrush(Color.Black)

                e.Graphics.DrawString(Me.GetRealText(), m_Font, oBrush, e.Bounds.Left + 27, e.Bounds.Top + 5, oStringFormat)

                oBrush.Dispose()
                oBrush = Nothing

                oStringFormat.Dispose()
                oStringFormat = Nothing

            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Returns the base Text as it stands, without the shortcut, so measuring and drawing both
        ''' use the plain caption. On an error it also returns the base Text.
        ''' </summary>
        Private Function GetRealText() As String
            Try
                Dim sDisplayEntry As String

                sDisplayEntry = MyBase.Text
                If MyBase.ShowShortcut And MyBase.Shortcut <> Shortcut.None Then
                    Dim scModifers As Keys = CType(Shortcut, Keys)

                End If
                Return sDisplayEntry
            Catch ex As Exception
                Return MyBase.Text
            End Try

        End Function

        ''' <summary>
        ''' The resource name is "AssemblyName.strName" with everything up to and including the
        ''' first dot removed. For an assembly named "Plugin", "MenuChecked.ico" stays
        ''' "MenuChecked.ico". For "Gallanex.Common" it becomes "Common.MenuChecked.ico".
        ''' </summary>
        Public Shared Function GetEmbeddedIcon(ByVal strName As String) As Icon

            Dim str As String = String.Empty
            str = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name & "." & strName
            ' GetManifestResourceStream gives Nothing for an unknown name, and the Icon
            ' constructor then throws. Inside OnDrawItem that exception is swallowed, so the
            ' caption after it isn't drawn.
            Using oStream As Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(str.Substring(str.IndexOf(".") + 1))
                Return New Icon(oStream)
            End Using
        End Function
    End Class

    ''' <summary>
    ''' A separator item that ignores its text argument and always uses "-" as its caption. It
    ''' paints a thin grey rule, or the same blue highlight as IconMenuItem when selected.
    ''' </summary>
    Class SeperatorMenuItem
        Inherits MenuItem

        Private m_Font As Font

        Public Sub New(ByVal text As String)
            MyBase.New("-")

            ' owner-draw est requis car seul le MenuItem
            ' Parent draws the child items
            Me.OwnerDraw = True

            ' Draw MenuItems with this font
            m_Font = New Font("Microsoft Sans Serif", 8.0!)
        End Sub

        ''' <summary>
        ''' Releases the font and clears the field before the base disposal.
        ''' </summary>
        Public Overloads Sub Dispose()
            m_Font.Dispose()
            m_Font = Nothing
            MyBase.Dispose()
        End Sub

        ''' <summary>
        ''' Height is fixed at 5 pixels. Width is GetRealText's fixed underscore string plus 10, so
        ''' every separator with this font asks for the same width.
        ''' </summary>
        Protected Overrides Sub OnMeasureItem(ByVal e As MeasureItemEventArgs)
            Dim oStringFormat As StringFormat = New StringFormat()
            oStringFormat.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
            oStringFormat.SetTabStops(60, New Single() {0})

            ' Définir la hauteur d'item et la largeur
            MyBase.OnMeasureItem(e)
            e.ItemHeight = 5
            e.ItemWidth = CInt(e.Graphics.MeasureString(Me.GetRealText(), m_Font, 10000, oStringFormat).Width) + 10

            oStringFormat.Dispose()
            oStringFormat = Nothing
        End Sub

        ''' <summary>
        ''' Builds the same caption-tab-shortcut text as the IconMenuItem version.
        ''' </summary>
        Private Function AppendShortcut() As String
            Dim sDisplayEntry As String = MyBase.Text

            If MyBase.ShowShortcut And MyBase.Shortcut <> Shortcut.None Then
                Dim scModifers As Keys = CType(Shortcut, Keys)
                sDisplayEntry &= Convert.ToChar(9) & _
                TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(scModifers)
            End If

            Return sDisplayEntry
        End Function

        ''' <summary>
        ''' A selected separator gets the same inset highlight as IconMenuItem. Unselected, it gets
        ''' a 24-pixel strip in the control colour and a grey line starting 28 pixels in and 3 below
        ''' the top, running the item's width. The black caption is drawn last in both cases, and
        ''' any error is swallowed.
        ''' </summary>
        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            Try
                MyBase.OnDrawItem(e)

                Dim oRectClientSel As Rectangle


                ' Draw background of menu item
                Dim oBrush As Brush
                Dim fDisabled As Boolean
                Dim oStringFormat As StringFormat

                ' Dessiner le rectangle de sélection bleue pour l'item sélectionné
                If (e.State And DrawItemState.Selected) <> 0 Then
                    ' Draw the image barre cell
                    Dim oRectImageSel As Rectangle = e.Bounds
                    oRectImageSel.Width = 24
                    Dim oRectSel As Rectangle = e.Bounds

                    oRectClientSel = e.Bounds
                    oRectClientSel.Y = oRectClientSel.Y + 3
                    oRectClientSel.Width = oRectClientSel.Width - 2
                    oRectClientSel.Height = oRectClientSel.Height - 4

                    ' As in IconMenuItem, this flags that the highlight brush is still live and
                    ' must be disposed after the branch.
                    fDisabled = True

                    oBrush = New SolidBrush(Color.FromArgb(100, 122, 150, 222))

                    e.Graphics.FillRectangle(oBrush, oRectClientSel)

                    Using oPen As New Pen(Color.FromArgb(0, 0, 255))
                        e.Graphics.DrawRectangle(oPen, oRectClientSel)
                    End Using

                Else
                    ' Draw the image barre cell
                    Dim oRectImage As Rectangle = e.Bounds
                    oRectImage.Width = 24

                    ' Définir la zone de la sélection taille en dessous de la bande d'image
                    Dim oRect As Rectangle = e.Bounds
                    oRect.X = oRect.X + 28
                    oRect.Y = oRect.Y + 3

                    ' draw glyph
                    e.Graphics.FillRectangle(SystemBrushes.Control, oRectImage)

                    oBrush = SystemBrushes.Menu

                    Using oPen As New Pen(Color.FromArgb(172, 168, 153))
                        e.Graphics.DrawLine(oPen, oRect.X, oRect.Y, oRect.X + oRect.Width, oRect.Y)
                    End Using

                End If

                If fDisabled = True Then
                    oBrush.Dispose()
                End If
                oBrush = Nothing

                ' Draw the text of the MenuItem
                oStringFormat = New StringFormat()
                oStringFormat.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
                oStringFormat.SetTabStops(60, New Single() {0})

                oBrush = New SolidBrush(Color.Black)

                e.Graphics.DrawString(Me.GetRealText(), m_Font, oBrush, e.Bounds.Left + 27, e.Bounds.Top + 5, oStringFormat)

                oBrush.Dispose()
                oBrush = Nothing
                oStringFormat.Dispose()
                oStringFormat = Nothing

            Catch ex As Exception

            End Try
        End Sub

        ' Retourner la chaîne du menuItem
        Private Function GetRealText() As String
            Try
                Dim sDisplayEntry As String

                sDisplayEntry = MyBase.Text
                If MyBase.ShowShortcut And MyBase.Shortcut <> Shortcut.None Then
                    Dim scModifers As Keys = CType(Shortcut, Keys)

                End If
                ' The separator caption is this fixed run of 20 underscores, whatever Text holds,
                ' and OnMeasureItem takes the item width from it.
                Return "____________________"
            Catch ex As Exception
                Return MyBase.Text
            End Try

        End Function


    End Class

End Class
