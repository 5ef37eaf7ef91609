' Adds designer-facing properties and a batch photo import to a grid control that lists the child
' records of a custom table. Setting ACTCustomTable resolves ChildEntityManager, which
' EntityDescriptor and PreferencesEntity read, so it must be set while HostFramework is available
' and before those members are used. The Show*Button setters write to their backing fields and
' also show or hide the matching command on UiCommandBarAttach. SubItemBatchPhoto gets the target
' image field from stored preferences, PhotoField or a wizard. It then creates one child record
' per chosen file, writes the image into that field, saves the record and refreshes the grid.
#Region " Namespace Imports "
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Security
Imports System.Threading
Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports Act.Framework.CustomEntities
Imports Act.Framework.Forms
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Utilities
#End Region

Namespace CustomControls
  Partial Public Class AttachedToCustomTable
    Inherits usrAttachedToCustomTable

#Region " Declarations "

    ''' <summary>
    ''' Public DataSet for the control's sub-items, exposed through GetDataSet; declared WithEvents
    ''' so its events can be handled in this class.
    ''' </summary>
    Public WithEvents oDSsubItems As DataSet

#End Region

#Region "  Properties  "

#Region "  Public "

    <Browsable(True)>
    Public Property EntityDescriptor As CustomEntityDescriptor
      Get
        Try
          ' Gets the descriptor by the name of the entity that ChildEntityManager manages, so it
          ' stays Nothing until ACTCustomTable has resolved a manager.
          If ChildEntityManager Is Nothing Then Return Nothing Else Return CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, ChildEntityManager.ManagedEntity.Name)
        Catch ex As Exception
          ' Any lookup failure is swallowed and reported as Nothing, so callers must handle
          ' Nothing rather than an exception.
          Return Nothing
        End Try
      End Get
      Set(ByVal value As CustomEntityDescriptor)
      End Set
    End Property

    Public Overloads Property EntityIcon As System.Drawing.Icon
      Get
        Return Nothing
      End Get
      Set(ByVal Value As System.Drawing.Icon)
      End Set
    End Property

    Public Overloads Property EntityBitMap As System.Drawing.Bitmap
      Get
        Return Nothing
      End Get
      Set(ByVal Value As System.Drawing.Bitmap)
      End Set
    End Property

    Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
      Get
        Return Nothing
      End Get
      Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
      End Set
    End Property

    ''' <summary>
    ''' Builds a fresh list with one entry per grid row, read late-bound from the .row member of
    ''' each row's DataRow; an empty grid gives an empty list, not Nothing.
    ''' </summary>
    Public Function GetDataRows() As ArrayList

      Dim oRows As New ArrayList
      ' GetRows decides which grid rows are walked, so the order of the list follows the grid's
      ' row order.
      For Each oRow As Janus.Windows.GridEX.GridEXRow In GridEX_CustomTables.GetRows
        oRows.Add(oRow.DataRow.row)
      Next
      Return oRows

    End Function

    Public Function GetDataSet() As DataSet
      Return Me.oDSsubItems
    End Function

#End Region

#Region " Private "

    ''' <summary>
    ''' Created on first use and cached in _PreferencesNetwork for the life of the control. Unlike
    ''' Preferences, it reads the workgroup path and current database without checking IsLoggedOn,
    ''' so it assumes a logged-on HostFramework.
    ''' </summary>
    Private ReadOnly Property PreferencesNetwork As Preferences_Impact
      Get
        If _PreferencesNetwork Is Nothing Then
          _PreferencesNetwork = New Preferences_Impact(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\",
                                                           Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString, Me.HostFramework.CurrentDatabase)
        End If
        Return _PreferencesNetwork
      End Get
    End Property

    Private Property Preferences As Preferences_Impact
      Get
        ' Created once and cached; the setter can replace the cached instance, and the next read
        ' then returns that instance without rebuilding.
        If _preferences Is Nothing Then
          Dim sworkgroup As String = String.Empty
          ' When not logged on, the store is keyed by an empty workgroup and the database name
          ' "_Startup", so preferences can still be read before logon.
          Dim sdatabasename As String = "_Startup"
          If Me.HostFramework.IsLoggedOn Then
            sworkgroup = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
            sdatabasename = Me.HostFramework.CurrentDatabase
          End If

          _preferences = New Preferences_Impact(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\",
                                                sworkgroup, sdatabasename)


          ' The same database name passed to the constructor is also written to
          ' CurrentDatabaseName, so both stay in step for the logged-on and the startup case.
          _preferences.CurrentDatabaseName = sdatabasename

        End If
        Return _preferences
      End Get
      Set(value As Preferences_Impact)
        _preferences = value
      End Set

    End Property


    Private ReadOnly Property PreferencesEntity As Preferences_View
      Get
        ' Cached per control and keyed by the child entity name, so ChildEntityManager must be set
        ' before the first read. Changing the table later does not rebuild this instance.
        If _PreferencesEntity Is Nothing Then
          ' The shared flag is True only when SharedPreferences equals the text "TRUE"; any other
          ' value, including an empty one, gives per-user preferences.
          _PreferencesEntity = New Preferences_View(Me.PreferencesNetwork.PreferenceFolder,
                                                       Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString, Me.HostFramework.CurrentDatabase,
                                                      ChildEntityManager.ManagedEntity.Name, IIf(Me.PreferencesNetwork.SharedPreferences = "TRUE", True, False), String.Empty)
        End If
        Return _PreferencesEntity
      End Get
    End Property

#End Region

#End Region

#Region " Control Properties "

    <Category("Custom"), _
    DefaultValue(True),
    Browsable(True), _
    Description("Show/Hide the [New] buttons")> _
    Public Property ShowToolbar() As Boolean
      Get
        ' Only stores the flag; unlike the button properties below, it changes no command
        ' visibility.
        Return _ShowToolbar
      End Get
      Set(ByVal value As Boolean)
        _ShowToolbar = value
      End Set
    End Property

    <Category("Custom"), _
      DefaultValue(True), _
      Browsable(True), _
      Description("Show/Hide the [New] buttons")> _
    Public Property ShowNewButton() As Boolean
      Get
        Return _ShowNewButton
      End Get
      Set(ByVal value As Boolean)
        ' The field is written before the command is touched, so the getter reflects the new value
        ' even if the lookup by mnuEntityNew.Key then fails.
        _ShowNewButton = value

        If value = True Then
          ' The command is looked up by key, so that key must exist in
          ' UiCommandBarAttach.Commands; the same applies to every Show*Button setter here except
          ' ShowExportButton.
          Me.UiCommandBarAttach.Commands(mnuEntityNew.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
        Else
          Me.UiCommandBarAttach.Commands(mnuEntityNew.Key).Visible = Janus.Windows.UI.InheritableBoolean.False

        End If

      End Set
    End Property

    <Category("Custom"), _
  DefaultValue(True), _
  Browsable(True), _
  Description("Show/Hide the [Edit] buttons")> _
    Public Property ShowEditButton() As Boolean
      Get
        Return _ShowEditButton
      End Get
      Set(ByVal value As Boolean)
        _ShowEditButton = value
        If value = True Then
          Me.UiCommandBarAttach.Commands(mnuEntityEdit.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
        Else
          Me.UiCommandBarAttach.Commands(mnuEntityEdit.Key).Visible = Janus.Windows.UI.InheritableBoolean.False

        End If

      End Set
    End Property

    <Category("Custom"), _
  DefaultValue(True), _
  Browsable(True), _
  Description("Show/Hide the [Remove] buttons")> _
    Public Property ShowRemoveButton() As Boolean
      Get
        Return _ShowRemoveButton
      End Get
      Set(ByVal value As Boolean)
        _ShowRemoveButton = value
        If value = True Then
          Me.UiCommandBarAttach.Commands(mnuEntityRemove.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
        Else
          Me.UiCommandBarAttach.Commands(mnuEntityRemove.Key).Visible = Janus.Windows.UI.InheritableBoolean.False

        End If

      End Set
    End Property

    <Category("Custom"), _
  DefaultValue(True), _
  Browsable(True), _
  Description("Show/Hide the [Delete] buttons")> _
    Public Property ShowDeleteButton() As Boolean
      Get
        Return _ShowDeleteButton
      End Get
      Set(ByVal value As Boolean)
        _ShowDeleteButton = value
        If value = True Then
          Me.UiCommandBarAttach.Commands(mnuEntityDelete.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
        Else
          Me.UiCommandBarAttach.Commands(mnuEntityDelete.Key).Visible = Janus.Windows.UI.InheritableBoolean.False

        End If

      End Set
    End Property

    <Category("Custom"), _
    DefaultValue(True), _
    Browsable(True), _
    Description("Show/Hide the [Columns] buttons")> _
    Public Property ShowColumnsButton() As Boolean
      Get
        Return _ShowColumnsButton
      End Get
      Set(ByVal value As Boolean)
        _ShowColumnsButton = value
        If value = True Then
          Me.UiCommandBarAttach.Commands(mnuCustomizeColumns.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
        Else
          Me.UiCommandBarAttach.Commands(mnuCustomizeColumns.Key).Visible = Janus.Windows.UI.InheritableBoolean.False

        End If

      End Set
    End Property

    <Category("Custom"), _
  DefaultValue(True), _
  Browsable(True), _
  Description("Show/Hide the [Filter] buttons")> _
    Public Property ShowFilterButton() As Boolean
      Get
        Return _ShowFilterButton
      End Get
      Set(ByVal value As Boolean)
        _ShowFilterButton = value
        If value = True Then
          Me.UiCommandBarAttach.Commands(mnuFilterRow.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
        Else
          Me.UiCommandBarAttach.Commands(mnuFilterRow.Key).Visible = Janus.Windows.UI.InheritableBoolean.False

        End If

      End Set
    End Property

    <Category("Custom"), _
  DefaultValue(True), _
  Browsable(True), _
  Description("Show/Hide the [Math] buttons")> _
    Public Property ShowMathButton() As Boolean
      Get
        Return _ShowMathButton
      End Get
      Set(ByVal value As Boolean)
        _ShowMathButton = value
        If value = True Then
          Me.UiCommandBarAttach.Commands(mnuMathSums.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
        Else
          Me.UiCommandBarAttach.Commands(mnuMathSums.Key).Visible = Janus.Windows.UI.InheritableBoolean.False

        End If

      End Set
    End Property

    <Category("Custom"), _
  DefaultValue(True), _
  Browsable(True), _
  Description("Show/Hide the [Sort] buttons")> _
    Public Property ShowSortButton() As Boolean
      Get
        Return _ShowSortButton
      End Get
      Set(ByVal value As Boolean)
        _ShowSortButton = value
        If value = True Then
          Me.UiCommandBarAttach.Commands(mnuSort.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
        Else
          Me.UiCommandBarAttach.Commands(mnuSort.Key).Visible = Janus.Windows.UI.InheritableBoolean.False

        End If

      End Set
    End Property

    <Category("Custom"), _
  DefaultValue(True), _
  Browsable(True), _
  Description("Show/Hide the [Group By] buttons")> _
    Public Property ShowGroupByButton() As Boolean
      Get
        Return _ShowGroupByButton
      End Get
      Set(ByVal value As Boolean)
        _ShowGroupByButton = value
        If value = True Then
          Me.UiCommandBarAttach.Commands(mnuGroupBy.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
        Else
          Me.UiCommandBarAttach.Commands(mnuGroupBy.Key).Visible = Janus.Windows.UI.InheritableBoolean.False

        End If

      End Set
    End Property

    <Category("Custom"), _
  DefaultValue(True), _
  Browsable(True), _
  Description("Show/Hide the [Export] buttons")> _
    Public Property ShowExportButton() As Boolean
      Get
        Return _ShowExportButton
      End Get
      Set(ByVal value As Boolean)
        _ShowExportButton = value

        ' Only this setter checks Contains first, so a command bar without the Excel export
        ' command keeps the stored flag and skips the visibility change.
        If Me.UiCommandBarAttach.Commands.Contains(mnuExportToExcel.Key) Then
          If value = True Then
            Me.UiCommandBarAttach.Commands(mnuExportToExcel.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
          Else
            Me.UiCommandBarAttach.Commands(mnuExportToExcel.Key).Visible = Janus.Windows.UI.InheritableBoolean.False

          End If
        End If
      End Set
    End Property

    <Category("Custom"), _
    DefaultValue(True), _
    Browsable(True), _
    Description("Show/Hide the [Print] buttons")> _
    Public Property ShowPrintButton() As Boolean
      Get
        Return _ShowPrintButton
      End Get
      Set(ByVal value As Boolean)
        _ShowPrintButton = value
        If value = True Then
          Me.UiCommandBarAttach.Commands(mnuPrint.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
        Else
          Me.UiCommandBarAttach.Commands(mnuPrint.Key).Visible = Janus.Windows.UI.InheritableBoolean.False

        End If

      End Set
    End Property

    <Category("Custom"), _
    DefaultValue(True), _
    Browsable(True), _
    Description("Show/Hide the [Add Multiples] buttons")> _
    Public Property ShowMultipleButton() As Boolean
      Get
        Return _ShowMultipleButton
      End Get
      Set(ByVal value As Boolean)
        _ShowMultipleButton = value
        If value = True Then
          Me.UiCommandBarAttach.Commands(mnuEntityBatch.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
        Else
          Me.UiCommandBarAttach.Commands(mnuEntityBatch.Key).Visible = Janus.Windows.UI.InheritableBoolean.False

        End If

      End Set
    End Property

    <Category("Custom"), _
    DefaultValue(True), _
    Browsable(True), _
    Description("Show/Hide the [Add Photos] buttons")> _
    Public Property ShowPhotoButton() As Boolean
      Get
        Return _ShowPhotoButton
      End Get
      Set(ByVal value As Boolean)
        _ShowPhotoButton = value
        If value = True Then
          Me.UiCommandBarAttach.Commands(mnuEntityBatchPhoto.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
        Else
          Me.UiCommandBarAttach.Commands(mnuEntityBatchPhoto.Key).Visible = Janus.Windows.UI.InheritableBoolean.False

        End If

      End Set
    End Property

    <Browsable(False)>
    Public Property LayoutFileNameandPath() As String
      Get
        Return _LayoutFileNameandPath
      End Get
      Set(ByVal Value As String)
        _LayoutFileNameandPath = Value
      End Set
    End Property

    <Category("Custom"),
     Browsable(True),
     DefaultValue(ContactAddMode.AttactParentContacts),
     Description("What contacts are attached when adding a new record.")>
    Public Property OnNew_Contacts() As ContactAddMode
      Get
        ' Read by the add-new logic to pick which contacts go onto a new record; this property
        ' only stores the choice.
        Return _OnNew_AttachContacts
      End Get
      Set(ByVal value As ContactAddMode)
        _OnNew_AttachContacts = value
      End Set
    End Property

    <Category("Custom"),
     Browsable(True),
     DefaultValue(CompanyAddMode.AttactParentCompany),
     Description("What companies are attached when adding a new record.")>
    Public Property OnNew_Company() As CompanyAddMode
      Get
        Return _OnNew_AttachCompany
      End Get
      Set(ByVal value As CompanyAddMode)
        _OnNew_AttachCompany = value
      End Set
    End Property

    <Category("Custom"),
     Browsable(True),
     DefaultValue(GroupAddMode.AttactParentGroups),
     Description("What groups are attached when adding a new record.")>
    Public Property OnNew_Group() As GroupAddMode
      Get
        Return _OnNew_AttachGroup
      End Get
      Set(ByVal value As GroupAddMode)
        _OnNew_AttachGroup = value
      End Set
    End Property

    <Category("Custom"),
     Browsable(True),
     DefaultValue(OpportunityAddMode.AttactParentOpportunities),
     Description("What opportunities are attached when adding a new record.")>
    Public Property OnNew_Opportunity() As OpportunityAddMode
      Get
        Return _OnNew_AttachOpportunity
      End Get
      Set(ByVal value As OpportunityAddMode)
        _OnNew_AttachOpportunity = value
      End Set
    End Property

    <Browsable(True),
     DefaultValue(False),
     Description("Verify the contact before adding the record. If FALSE then the Current Contact is used."),
     Obsolete("ACTUseCurrentContacGroupCompany are deprecated.  Instead, please use the new OnNew_AttachContacts property.")>
    Public Property ACTVerifyContactWhenAdding() As Boolean
      Set(ByVal value As Boolean)
      End Set
      Get
        ' Always reads False, and the setter discards whatever is assigned.
        Return False
      End Get
    End Property

    <Category("Custom"),
     Browsable(True),
      Description("Custom Activities Only: Only attach contacts when adding a new record. This option skips users.")>
    Public Property OnlyAttachContacts() As Boolean
      Get
        Return _OnlyAttachContacts
      End Get
      Set(ByVal value As Boolean)
        ' Per the description, applies only to custom activities; this property only stores the
        ' flag for other code to read.
        _OnlyAttachContacts = value
      End Set
    End Property

    <Category("Custom"),
    Browsable(True),
    Description("Enter the text to display on the NEW button.")>
    Public Property NewButtonText() As String
      Get
        ' Stored only; applying the text to the New button happens elsewhere.
        Return _NewButtonText
      End Get
      Set(ByVal value As String)
        _NewButtonText = value
      End Set
    End Property

    <Category("Custom"),
  Browsable(True),
  Description("Enter the field to import photos.")>
    Public Property PhotoField() As String
      Get
        ' When set and not empty, SubItemBatchPhoto writes images into this field instead of the
        ' one stored in preferences.
        Return _photoField
      End Get
      Set(ByVal value As String)
        _photoField = value
      End Set
    End Property

    <Category("Custom"),
   Browsable(True),
      Description("Apply color rules from the list view when attached to the form.")>
    Public Property ApplyColorRules() As Boolean
      Get
        Return _ApplyColorRules
      End Get
      Set(ByVal value As Boolean)
        _ApplyColorRules = value
      End Set
    End Property

    <Obsolete("ACTUseCurrentContacGroupCompany are deprecated.  Instead, please use the new OnNew_AttachContacts property."),
     Browsable(True),
     DefaultValue(True),
     Description("Use the current Contact, Group and/or Company when adding a child record. If FALSE use the parent's Contacts, Groups and/or Companies attached.")>
    Public Property ACTUseCurrentContacGroupCompany() As Boolean
      Set(ByVal value As Boolean)
      End Set
      Get
        ' Always reads True, and the setter discards whatever is assigned.
        Return True
      End Get
    End Property

    <Category("Custom"),
     Browsable(True),
     Description("Set the ACT! Custom Table name ")>
    Public Property ACTCustomTable() As String
      Get
        Return _CustomTable
      End Get
      Set(ByVal value As String)
        _CustomTable = value
        ' The name is always stored, but the manager is resolved only when both the value and
        ' HostFramework are present. Setting the table before the host is available leaves
        ' ChildEntityManager unchanged.
        If value IsNot Nothing And Me.HostFramework IsNot Nothing Then
          ChildEntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, value)
          If ChildEntityManager IsNot Nothing Then
            Dim bHasImageField As Boolean = False
            ' Stops at the first descriptor of type Image. If none is found, the batch-photo
            ' command is hidden, because a photo import would have no field to write to.
            For Each oFieldDef As CustomEntityFieldDescriptor In ChildEntityManager.GetFieldDescriptors
              If oFieldDef.ACTFieldType = Act.Framework.Database.FieldDataType.Image Then
                bHasImageField = True
                Exit For
              End If
            Next
            If Not bHasImageField Then
              ' Only hides the command. Nothing in this setter shows it again, so a later table
              ' that has an image field does not restore it here.
              Me.UiCommandBarAttach.Commands(mnuEntityBatchPhoto.Key).Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
            ChildEntityManager.GetFieldDescriptors()
            ' Maps the table's ParentEntity code to a grid mode: 1, 3, 5 and 7 give Contact, 4 and
            ' 6 give Company, and 2 gives Group. For example, a parent code of 6 sets
            ' GridMode.Company. Any other code leaves EntityGridMode as it was.
            Select Case ChildEntityManager.ManagedEntity.ParentEntity
              Case 1
                Me.EntityGridMode = GridMode.Contact
              Case 4
                Me.EntityGridMode = GridMode.Company
              Case 2
                Me.EntityGridMode = GridMode.Group
              Case 5
                Me.EntityGridMode = GridMode.Contact
              Case 3
                Me.EntityGridMode = GridMode.Contact
              Case 6
                Me.EntityGridMode = GridMode.Company
              Case 7
                Me.EntityGridMode = GridMode.Contact
            End Select
          End If
        End If
      End Set
    End Property

#End Region

    ''' <summary>
    ''' Adds one child record per selected image file. Each record is created with
    ''' SubItemNew(False), its image field is filled, and it is saved with Update; the grid is
    ''' refreshed once at the end.
    ''' </summary>
    Public Sub SubItemBatchPhoto()
      Try
        Dim oFieldDef As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        ' The stored field name is kept under "<entity name>.AddNewBatchPhoto.FieldName", built
        ' from EntityManager's entity name, so each entity remembers its own photo field.
        Dim sFieldName As String = PreferencesNetwork.GetValue(Me.EntityManager.ManagedEntity.Name & ".AddNewBatchPhoto.FieldName")
        ' A non-empty PhotoField always overrides the stored preference.
        If Me.PhotoField <> String.Empty Then
          sFieldName = Me.PhotoField
        End If

        Dim wzcf As wzdSelectCustomField
        'Default the table for the table to attach to this widget!
        If sFieldName = String.Empty Then
          Dim tname As ACTData.ACTTableName
          ' The table name string is turned into the ACTTableName value through CInt, so
          ' _CustomTable must hold a numeric value for the wizard to open; a conversion error goes
          ' to the outer handler and is logged.
          tname = CInt(_CustomTable)

          wzcf = New wzdSelectCustomField(HostFramework, Preferences, tname, Act.Framework.Database.FieldDataType.Image, sFieldName)
          If wzcf.ShowDialog(CType(HostApplication, Form)) = System.Windows.Forms.DialogResult.OK Then
            sFieldName = wzcf.GetFieldName
            wzcf.Dispose()
            ' Saving the chosen field means later runs for the same entity skip the wizard.
            PreferencesNetwork.SetValue(Me.EntityManager.ManagedEntity.Name & ".AddNewBatchPhoto.FieldName", sFieldName)
          Else
            wzcf.Dispose()
            Return
          End If
        End If

        ' Starts the file dialog in the user's Personal folder, but switches to the last-used
        ' folder from preferences whenever that folder still exists.
        Dim MyPictures As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
        Dim viewDirectory As String = PreferencesNetwork.GetValue("AddNewBatchPhoto.Directory")
        If System.IO.Directory.Exists(viewDirectory) = True Then
          MyPictures = viewDirectory
        End If
        Dim wz As New OpenFileDialog
        wz.Multiselect = True
        wz.Filter = "Image Files(*.jpg; *.jpeg; *.png; *.gif; *.bmp)|*.jpg; *.jpeg; *.png; *.gif; *.bmp"

        wz.InitialDirectory = MyPictures
        wz.Title = "Impact Suite"

        If wz.ShowDialog = Windows.Forms.DialogResult.OK Then
          Dim originalCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
          ' The wait cursor stays on for the whole loop and is put back only after the last file.
          System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

          For Each s As String In wz.FileNames
            ' Stores the folder of the first selected file, so the next import opens there. This
            ' runs once per file but always writes the same value.
            PreferencesNetwork.SetValue("AddNewBatchPhoto.Directory", Computer.JustPath(wz.FileNames(0)))

            Try
              Dim oEntityFinish As CustomSubEntityGallanex = Nothing
              ' Each file gets its own new record, created before the image is read, so a file
              ' that fails to load can still leave a saved record without an image.
              oEntityFinish = SubItemNew(False)

              'Try to find the field.
              oFieldDef = CustomSubEntity.GetFieldDescriptorByANYString(sFieldName, Me.ChildEntityManager)
              ' If no field matches sFieldName, the image step is skipped but the record is still
              ' saved by Update below.
              If Not oFieldDef Is Nothing Then
                Try
                  Using sr As New System.IO.FileStream(s, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                    ' Loads the file through a read-only stream and resizes it to a 300 by 300
                    ' target before storing it, so the stored image is built from this size and
                    ' not from the file's full size.
                    Dim img As Drawing.Image = Images.ResizeImage(Drawing.Image.FromStream(sr), New Drawing.Size(300, 300), True)
                    oFieldDef.SetValue(oEntityFinish, img)
                  End Using
                Catch ex As Exception
                  ' After a failed first load, waits 1.5 seconds and pumps pending messages, then
                  ' tries once more with Image.FromFile. The retry stores the image without
                  ' resizing.
                  System.Threading.Thread.Sleep(1500)
                  System.Windows.Forms.Application.DoEvents()
                  'Try it once more......
                  Try
                    Dim img As Image
                    img = Image.FromFile(s)
                    oFieldDef.SetValue(oEntityFinish, img)
                  Catch exErr As Exception
                    ' A failed retry is only reported. The loop goes on, and the record is still
                    ' updated without the image.
                    MessageBox.Show(exErr.Message & vbCr & vbCr & "File: " & s)
                  End Try
                End Try
              End If
              ' Runs whether or not an image was set, so every file that gets this far produces a
              ' saved child record.
              oEntityFinish.Update()

            Catch exSec As SecurityException
              ' Per-file errors are shown and the loop goes on with the next file, so one bad file
              ' does not stop the rest of the batch.
              MessageBox.Show("Security error. Please contact your administrator for details." & vbLf & vbLf & _
                            "Error message: " & exSec.Message & vbLf & vbLf & _
                            "Details (send to Support):" & vbLf & vbLf & exSec.StackTrace)
            Catch ex As Exception
              ' Shows the path from its last backslash, so "C:\Pics\a.jpg" is shown as "\a.jpg".
              MessageBox.Show("Cannot display the image: " & s.Substring(s.LastIndexOf("\"c)) & _
                              ". You may not have permission to read the file, or " & _
                              "it may be corrupt." & vbLf & vbLf & "Reported error: " & ex.Message)
            End Try
          Next s
          System.Windows.Forms.Cursor.Current = originalCursor

          ' Refreshes once after all files, so the grid shows every new record together rather
          ' than one at a time.
          Me.RefreshUI(Me.EntityBindingSource)

        End If
      Catch epd As Act.Framework.PermissionDeniedException
        ' A permission error from anywhere in the import is shown to the user. Any other
        ' unexpected error is logged under "AttachToParentPhoto" with no message box.
        MessageBox.Show(epd.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Catch ex As Exception
        Gallanex.Common.Utilities.LogError.Write(ex, "AttachToParentPhoto")
      End Try
    End Sub

  End Class
End Namespace
