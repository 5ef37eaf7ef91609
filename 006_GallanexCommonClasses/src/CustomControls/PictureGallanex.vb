' Shows an image held in a field of the host application's current record (contact, company,
' group, opportunity or custom sub-entity) and writes edits back to that field. Setting ColumnName
' resolves a field descriptor for the chosen TableType and subscribes to current-record events.
' RefreshUI then reads the image through that descriptor, while the clipboard, file and clear
' actions set Me.Image and call SetValue to store it. RefreshUI detaches every handler through
' RemoveHandlers before reading and reattaches them through Addhandlers afterwards. Five
' DevExpress buttons along the bottom edge start these actions, and at design time LoadPreferences
' runs a wizard that picks the column and field.
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.ComponentModel
Imports Act.Framework.CustomEntities
Imports System.ComponentModel
Imports Act.Shared.ComponentModel
Imports Act.Framework.MutableEntities
Imports DevExpress.XtraEditors

Namespace CustomControls
    ''' <summary>
    ''' PictureGallanex
    ''' </summary>
    <ToolboxBitmap(GetType(PictureBox))> _
    Public Class PictureGallanex
        Inherits PictureBox
        Implements IHostControlBoundComponent

#Region "ctor"

        ''' <summary>
        ''' Backing field for ImpactBorderStyle; the setter invalidates the control so the new value
        ''' is used on the next repaint.
        ''' </summary>
        Private _impactBorderStyle As ImpactBorderStyle = ImpactBorderStyle.Classic
        ''' <summary>
        ''' Defaults to True; RunWizard and LoadPreferences set it to True around the wizard run and
        ''' back to False afterwards.
        ''' </summary>
        Private _RunDesignerWizard As Boolean = True

        ''' <summary>
        ''' Both host references are taken from the application singleton in the constructor; they
        ''' stay Nothing when that call throws, because the exception is swallowed there.
        ''' </summary>
        Private HostApplication As ActApplication
        Private HostFramework As ActFramework
        Private DefaultFieldDataType As FieldDataType = CType(14, FieldDataType)
        ''' <summary>
        ''' The resolved field descriptor drives every read (RefreshUI) and write (SetValue); while
        ''' it is Nothing, the control shows no image and getImage does nothing.
        ''' </summary>
        Private actDBFieldDescriptor As DBFieldDescriptor
        ''' <summary>
        ''' Filled only in the contact branch of ColumnName, by looking up the contact field
        ''' collection under the descriptor's display name.
        ''' </summary>
        Private actFieldDescriptor As FieldDescriptor

        ''' <summary>
        ''' Kept as fields so that each AddHandler and its matching RemoveHandler use the same
        ''' delegate instance; RemoveHandler only removes a delegate equal to the one added.
        ''' </summary>
        Private RefreshListDetailsEventHandler As New EventHandler(AddressOf Me.RefreshUI)
        ''' <summary>
        ''' This delegate moves the FieldChanged subscription onto the record that has just become
        ''' current.
        ''' </summary>
        Private RefreshDetailsEventHandler As New EventHandler(AddressOf Math_CurrentContactChanged)

        ''' <summary>
        ''' Marker value stored in ColumnName and FieldName when the wizard is cancelled; the
        ''' ColumnName setter skips the descriptor lookup for it.
        ''' </summary>
        Private UnSelectedFieldName As String = "__"
        ''' <summary>
        ''' Chooses which current record is read and written and which change events matter;
        ''' TBL_ACTIVITY has no branch anywhere, so that table is neither read nor written.
        ''' </summary>
        Private _TableType As ACTData.ACTTableName
        Private _CustomTableName As String = ""
        Private _ActFieldDataType As FieldDataType = CType(1, FieldDataType)
        Private _ColumnName As String = String.Empty
        Dim _FieldName As String = String.Empty
        ''' <summary>
        ''' When False, RefreshUI stops before reading any field, and LoadPreferences uses the
        ''' unbound wizard, which copies an image straight into the control.
        ''' </summary>
        Public isBound As Boolean = True
        Private _entityName As String = String.Empty
        Private _entityDescriptor As CustomEntityDescriptor
        Private _entityBindingSource As BindingSource
        ''' <summary>
        ''' Created on first access of EntityManager from HostFramework and EntityName, then cached.
        ''' </summary>
        Private _entityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

        ''' <summary>
        ''' Design-time label that shows the chosen field name; RefreshDesignUI replaces it each
        ''' time it runs.
        ''' </summary>
        Friend WithEvents lblActField As Label

        ''' <summary>
        ''' Each button's final position comes from the parameterless ShowButtons, which runs at the
        ''' end of the constructor and on every resize.
        ''' </summary>
        Dim btnCut As New DropDownButton
        Dim btnCopy As New DropDownButton
        Dim btnPaste As New DropDownButton

        Dim btnAquire As New DropDownButton
        Dim btnFullSize As New DropDownButton

        ''' <summary>
        ''' The getter always returns the control itself.
        ''' </summary>
        Public Property HostControl() As Control Implements IHostControlBoundComponent.HostControl
            Get
                Return Me
            End Get
            Set(ByVal value As Control)
                If value IsNot Nothing Then
                    If Not Me Is value Then
                    End If
                End If
            End Set
        End Property

        Public Property RunDesignerWizard() As Boolean
            Get
                Return _RunDesignerWizard
            End Get
            Set(ByVal value As Boolean)
                _RunDesignerWizard = value
            End Set
        End Property

        ''' <summary>
        ''' Runs the wizard only in design mode, with RunDesignerWizard held True for the duration;
        ''' any exception from the wizard is swallowed.
        ''' </summary>
        Public Sub RunWizard()
            Try

                If Me.DesignMode = True Then
                    RunDesignerWizard = True
                    LoadPreferences()
                    RunDesignerWizard = False
                End If

            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Only stores the style and asks for a repaint.
        ''' </summary>
        <Category("Appearance")> _
        Public Property ImpactBorderStyle() As ImpactBorderStyle
            Get
                Return _impactBorderStyle
            End Get
            Set(ByVal value As ImpactBorderStyle)
                _impactBorderStyle = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Shows the different buttons needed for the control
        ''' </summary>
        ''' <param name="visible"></param>
        ''' <remarks>call with True to show the buttons, or false to hide them</remarks>
        Public Sub ShowButtons(ByVal visible As Boolean)
            ' This overload changes visibility only; the parameterless ShowButtons sets where the
            ' buttons sit.
            btnCut.Visible = visible

            btnCopy.Visible = visible
            btnPaste.Visible = visible
            btnAquire.Visible = visible

            btnFullSize.Visible = visible
        End Sub

        ''' <summary>
        ''' Sets the default look (white background, single border, 400x300, stretched image),
        ''' captures the host application, then builds the five buttons. The button locations given
        ''' here are provisional, because ShowButtons() repositions all five before the constructor
        ''' ends.
        ''' </summary>
        Public Sub New()

            Me.BorderStyle = BorderStyle.FixedSingle
            Me.BackColor = Color.White
            Me.Size = New Size(400, 300)
            Me.SizeMode = PictureBoxSizeMode.StretchImage
            Try

                HostApplication = ActApplication.Instance
                HostFramework = ActApplication.Instance.ActFramework
            Catch ex As Exception
            End Try


            ' Allows BackColor to be set to a transparent color.
            Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)


            btnCut.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False
            btnCut.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
            btnCut.LookAndFeel.UseDefaultLookAndFeel = False
            btnCut.LookAndFeel.UseWindowsXPTheme = False

            ' The icon is loaded from an embedded resource by its file name.
            btnCut.Image = Gallanex.Common.Utilities.Images.GetEmbeddedBitmapTransparent("_Cut_16x16.png")
            btnCut.Name = "Cut"
            btnCut.Size = New Size(20, 20)
            btnCut.Location = New Point(20, 0)
            Me.Controls.Add(btnCut)
            btnCut.Visible = True
            btnCut.Enabled = True
            btnCut.BringToFront()
            ' The click handlers take no parameters; VB's relaxed delegate conversion lets such a
            ' method handle an event that passes a sender and event args.
            AddHandler btnCut.Click, AddressOf btnCut_click

            btnCopy.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False
            btnCopy.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
            ' Unlike the other four buttons, this one keeps the default look and feel.
            btnCopy.LookAndFeel.UseDefaultLookAndFeel = True
            btnCopy.LookAndFeel.UseWindowsXPTheme = False

            btnCopy.Image = Gallanex.Common.Utilities.Images.GetEmbeddedBitmapTransparent("_Copy_16x16.png")
            btnCopy.Name = "Copy"
            btnCopy.Text = ""
            btnCopy.Size = New Size(20, 20)
            btnCopy.Location = New Point(50, 0)
            Me.Controls.Add(btnCopy)
            btnCopy.Visible = True
            btnCopy.Enabled = True
            btnCopy.BringToFront()
            AddHandler btnCopy.Click, AddressOf btnCopy_click

            btnPaste.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False
            btnPaste.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
            btnPaste.LookAndFeel.UseDefaultLookAndFeel = False
            btnPaste.LookAndFeel.UseWindowsXPTheme = False

            btnPaste.Image = Gallanex.Common.Utilities.Images.GetEmbeddedBitmapTransparent("_Paste_16x16.png")
            btnPaste.Name = "Paste"
            btnPaste.Text = ""
            btnPaste.Size = New Size(20, 20)
            btnPaste.Location = New Point(80, 0)
            Me.Controls.Add(btnPaste)
            btnPaste.Visible = True
            btnPaste.Enabled = True
            btnPaste.BringToFront()
            AddHandler btnPaste.Click, AddressOf btnPaste_click

            btnAquire.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False
            btnAquire.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
            btnAquire.LookAndFeel.UseDefaultLookAndFeel = False
            btnAquire.LookAndFeel.UseWindowsXPTheme = False

            btnAquire.Image = Gallanex.Common.Utilities.Images.GetEmbeddedBitmapTransparent("_InsertImage_16x16.png")
            ' Clicking this button runs the same file-open path as clicking the picture itself.
            btnAquire.Name = "Load"
            btnAquire.Text = ""
            btnAquire.Size = New Size(20, 20)
            btnAquire.Location = New Point(110, 0)
            Me.Controls.Add(btnAquire)
            btnAquire.Visible = True
            btnAquire.BringToFront()
            AddHandler btnAquire.Click, AddressOf btnAquire_click

            btnFullSize.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False
            btnFullSize.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
            btnFullSize.LookAndFeel.UseDefaultLookAndFeel = False
            btnFullSize.LookAndFeel.UseWindowsXPTheme = False

            btnFullSize.Image = Gallanex.Common.Utilities.Images.GetEmbeddedBitmapTransparent("_Zoom_16x16.png")
            btnFullSize.Name = "Enlarge"
            btnFullSize.Text = ""
            btnFullSize.Size = New Size(20, 20)
            btnFullSize.Location = New Point(140, 0)
            Me.Controls.Add(btnFullSize)
            btnFullSize.Visible = True
            btnFullSize.BringToFront()

            AddHandler btnFullSize.Click, AddressOf btnFullSize_click

            ' Moves the buttons into a row on the bottom edge: for the default height of 300 with
            ' 20-pixel buttons, each top is 300 - 20 - 1 = 279.
            ShowButtons()


            If Me.DesignMode = False Then
                ' The hand cursor signals that clicking the picture opens the image file dialog
                ' (Me_MouseClick).
                Me.Cursor = Cursors.Hand
            End If

        End Sub

        ''' <summary>
        ''' Reads the field type through a cast to MutableEntityFieldDescriptor, so a descriptor of
        ''' another type raises InvalidCastException; without a descriptor it returns a fixed
        ''' FieldDataType value.
        ''' </summary>
        <Browsable(False)> _
        Private ReadOnly Property ActFieldDataType() As FieldDataType
            Get
                If Me.actDBFieldDescriptor IsNot Nothing Then
                    Return CType(Me.actDBFieldDescriptor, MutableEntities.MutableEntityFieldDescriptor).ACTFieldType
                Else
                    Return CType(1, FieldDataType)
                End If
            End Get
        End Property

        <Browsable(True)> _
        <Category("ACT!")> _
        Public Property ACTField() As String
            Get
                ' ACTField is a second name for FieldName; both read and write the same backing
                ' field.
                Return FieldName
            End Get
            Set(ByVal Value As String)
                FieldName = Value
            End Set
        End Property

        ''' <summary>
        ''' The TypeConverter supplies the designer's list of selectable fields; the design label is
        ''' refreshed only for a non-empty value while in design mode.
        ''' </summary>
        <Browsable(True), Category("Act Data"), Description("Set the field to display in this control"), TypeConverterAttribute(GetType(ACTTableDateFieldList))> _
        Public Property FieldName() As String
            Get
                Return _FieldName
            End Get
            Set(ByVal Value As String)
                _FieldName = Value


                If Value <> "" Then
                    If Me.DesignMode = True Then
                        RefreshDesignUI()

                    End If

                End If
            End Set
        End Property

        ''' <summary>
        ''' Rebuilds the design-time label that shows FieldName near the bottom-right corner. Any
        ''' earlier label is removed from Controls and disposed first, so repeated calls leave one
        ''' label, not a stack of them.
        ''' </summary>
        Private Sub RefreshDesignUI()
            Try
                If lblActField IsNot Nothing Then
                    Me.Controls.Remove(lblActField)
                    lblActField.Dispose()
                End If
                lblActField = New Label

                lblActField.Text = FieldName


                lblActField.BackColor = Color.White
                ' Builds a regular Tahoma font at 10.75 points; the trailing Byte argument is the
                ' GDI character set.
                lblActField.Font = New Font("Tahoma", 10.75, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

                'if you do not add this get a bogus field 

                Me.Controls.Add(lblActField)

                lblActField.Width = 200

                ' Position is relative to the control size: for the default 400x300 control the
                ' label's left is 360 and its top is 280, and its 200-pixel width reaches past the
                ' right edge.
                lblActField.Top = Me.Height - 20
                lblActField.Left = Me.Width - 40


                lblActField.BringToFront()

            Catch ex As System.Exception

            End Try
        End Sub

        ''' <summary>
        ''' Stores the column, and at run time binds it. An empty value hides the control.
        ''' Otherwise, if no descriptor is resolved yet and the value is not the unselected marker,
        ''' the descriptor is looked up for the current TableType and the matching current-record
        ''' change events are hooked. A resolved descriptor is kept, so later assignments do not
        ''' look it up again. Errors are logged, not thrown.
        ''' </summary>
        <Browsable(False)> _
        Public Property ColumnName() As String
            Get
                Return _ColumnName
            End Get
            Set(ByVal Value As String)


                _ColumnName = Value


                ' In design mode only the name is stored, so the designer and the wizard never
                ' touch host data.
                If Me.DesignMode Then
                    Exit Property
                End If

                If String.IsNullOrEmpty(_ColumnName) Then

                    Me.Visible = False
                    Exit Property
                End If

                Try

                    'first get the field descriptor
                    If (Me.actDBFieldDescriptor Is Nothing And Not Value = UnSelectedFieldName) Then

                        ' Each table type has its own lookup helper and its own current-record
                        ' events; TBL_ACTIVITY resolves nothing, which leaves the control unbound.
                        Select Case Me.TableType

                            Case ACTData.ACTTableName.TBL_CONTACT
                                Me.actDBFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(Value, HostFramework)
                                ' For contacts the events are hooked only when the lookup
                                ' succeeds; the company, group and opportunity branches hook them
                                ' whatever the lookup returns.
                                If Me.actDBFieldDescriptor IsNot Nothing Then
                                    Me.actFieldDescriptor = HostFramework.Fields.GetFields(RecordType.Contact)(Me.actDBFieldDescriptor.DisplayName)

                                    AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                                    AddHandler HostApplication.CurrentContactChanged, RefreshDetailsEventHandler
                                End If
                            Case ACTData.ACTTableName.TBL_COMPANY
                                Me.actDBFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(Value, HostFramework)
                                AddHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                                AddHandler HostApplication.CurrentCompanyChanged, RefreshDetailsEventHandler

                            Case ACTData.ACTTableName.TBL_GROUP
                                Me.actDBFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(Value, HostFramework)
                                AddHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                                AddHandler HostApplication.CurrentGroupChanged, RefreshDetailsEventHandler
                            Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                Me.actDBFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, Value)
                                AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                                AddHandler HostApplication.CurrentOpportunityChanged, RefreshDetailsEventHandler
                            Case ACTData.ACTTableName.TBL_CUSTOM

                                If Me.actDBFieldDescriptor Is Nothing Then
                                    ' Goes through EntityManager, which builds its manager from
                                    ' EntityName on first use, so EntityName has to be set before
                                    ' ColumnName for custom tables.
                                    Me.actDBFieldDescriptor = CustomSubEntity.GetDBFieldDescriptorByANYString(Me.ColumnName, Me.EntityManager)
                                End If
                            Case ACTData.ACTTableName.TBL_ACTIVITY

                        End Select

                        ' When the custom entity's binding source moves to another row, RefreshUI
                        ' reloads the image from the new Current item.
                        If Me.EntityBindingSource IsNot Nothing Then
                            AddHandler EntityBindingSource.CurrentItemChanged, RefreshListDetailsEventHandler
                        End If

                        AddHandler HostApplication.ApplicationState.LayoutChanging, New Act.UI.ActApplicationState.LayoutChangingHandler(AddressOf Me.ACTAppState_LayoutChanging)

                    End If
                Catch ex As Exception

                    Gallanex.Common.Utilities.LogError.Write(ex, "PictureGallanex:ColumnName")
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Subscribes to all current-record, field-change, layout and binding-source events. It
        ''' starts with RemoveHandlers so that subscriptions made by an earlier Addhandlers call are
        ''' replaced instead of doubled. Handlers for all four record kinds are attached whatever
        ''' TableType is; the handlers themselves choose the record by TableType.
        ''' </summary>
        Private Sub Addhandlers()

            RemoveHandlers()
            AddHandler Me.MouseEnter, AddressOf Me.Me_MouseEnter

            ' FieldChanged belongs to the current record's field collection, so it can be hooked
            ' only while such a record exists; later record switches re-hook it through
            ' Math_CurrentContactChanged.
            If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
                AddHandler HostApplication.ApplicationState.CurrentContact.Fields.FieldChanged, AddressOf Master_FieldChanged
            End If

            AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
            AddHandler HostApplication.CurrentContactChanged, RefreshDetailsEventHandler
            If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                AddHandler HostApplication.ApplicationState.CurrentCompany.Fields.FieldChanged, AddressOf Master_FieldChanged
            End If

            AddHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
            AddHandler HostApplication.CurrentCompanyChanged, RefreshDetailsEventHandler

            If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                AddHandler HostApplication.ApplicationState.CurrentGroup.Fields.FieldChanged, AddressOf Master_FieldChanged
            End If

            AddHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
            AddHandler HostApplication.CurrentGroupChanged, RefreshDetailsEventHandler

            If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                AddHandler HostApplication.ApplicationState.CurrentOpportunity.Fields.FieldChanged, AddressOf Master_FieldChanged
            End If

            AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
            AddHandler HostApplication.CurrentOpportunityChanged, RefreshDetailsEventHandler

            ' The layout events take the Act layout delegate types; LayoutChanging uses a separate
            ' delegate because it also carries CancelEventArgs.
            AddHandler HostApplication.ApplicationState.LayoutChanged, New Act.UI.ActApplicationState.LayoutChangeHandler(AddressOf Me.ACTAppState_LayoutChanged)
            AddHandler HostApplication.ApplicationState.LayoutChanging, New Act.UI.ActApplicationState.LayoutChangingHandler(AddressOf Me.ACTAppState_LayoutChanging)
            AddHandler HostApplication.ApplicationState.LayoutLoaded, New Act.UI.ActApplicationState.LayoutChangeHandler(AddressOf Me.ACTAppState_LayoutLoaded)
            AddHandler HostApplication.ApplicationState.LayoutLoading, New Act.UI.ActApplicationState.LayoutChangeHandler(AddressOf Me.ACTAppState_LayoutLoading)

            If Me.EntityBindingSource IsNot Nothing Then
                AddHandler EntityBindingSource.CurrentItemChanged, RefreshListDetailsEventHandler
            End If


        End Sub

#End Region


        ''' <summary>
        ''' EntityName is read only when EntityManager first builds its manager; changing it later
        ''' has no effect on a manager that is already cached.
        ''' </summary>
        Public Property EntityName() As String
            Get
                Return Me._entityName
            End Get
            Set(ByVal Value As String)
                Me._entityName = Value
            End Set
        End Property

        <Browsable(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return Me._entityDescriptor
            End Get
            Set(ByVal Value As CustomEntityDescriptor)
                _entityDescriptor = Value
            End Set
        End Property

        ''' <summary>
        ''' Lazy getter: the first read builds the manager for EntityName and caches it; assigning a
        ''' manager replaces the cached one.
        ''' </summary>
        <Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                If Me._entityManager Is Nothing Then
                    Me._entityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, Me.EntityName)
                End If
                Return Me._entityManager
            End Get
            Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _entityManager = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _entityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                ' Assigning a binding source reloads the image at once; RefreshUI also re-wires
                ' the handlers, which subscribes to CurrentItemChanged on the new source.
                _entityBindingSource = value
                RefreshUI()
            End Set

        End Property

        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Empty when no entity descriptor has been assigned.
                If Me.EntityDescriptor IsNot Nothing Then
                    Return Me.EntityDescriptor.DisplayName
                End If
                Return String.Empty

            End Get
        End Property

        ''' <summary>
        ''' Only stored and returned; nothing shown reads it.
        ''' </summary>
        Public Property CustomTableName() As String
            Get
                Return _CustomTableName
            End Get
            Set(ByVal Value As String)
                _CustomTableName = Value
            End Set
        End Property

        <Category("Act Data")> _
        Public Property TableType() As ACTData.ACTTableName

            Get
                Return _TableType
            End Get
            Set(ByVal Value As ACTData.ACTTableName)

                _TableType = Value
                ' Reassigning ColumnName to itself reruns its setter under the new table type
                ' (visibility check, lookup and subscriptions); the lookup is skipped when a
                ' descriptor is already resolved.
                Me.ColumnName = Me.ColumnName

            End Set
        End Property


        ''' <summary>
        ''' Keeps the button row on the bottom edge as the control is resized.
        ''' </summary>
        Public Sub MyBase_Resize() Handles Me.Resize
            ShowButtons()
        End Sub

        ''' <summary>
        ''' Lays the 20-pixel buttons out 19 pixels apart from x = -1 (at -1, 18, 37, 56 and 75), so
        ''' neighbours overlap by one pixel, with each top at Height - 21 so the row touches the
        ''' bottom border.
        ''' </summary>
        Private Sub ShowButtons()
            btnCut.Location = New Point(-1, Me.Size.Height - btnCut.Size.Height - 1)

            btnCopy.Location = New Point(18, Me.Size.Height - btnCopy.Size.Height - 1)

            btnPaste.Location = New Point(37, Me.Size.Height - btnPaste.Size.Height - 1)

            btnAquire.Location = New Point(56, Me.Size.Height - btnAquire.Size.Height - 1)

            btnFullSize.Location = New Point(75, Me.Size.Height - btnFullSize.Size.Height - 1)
        End Sub

        ''' <summary>
        ''' Moves the row to Height + 30 (Height - 20 + 50), below the client area, where child
        ''' controls are clipped out of view.
        ''' </summary>
        Private Sub HideButtons()
            btnCut.Location = New Point(1, Me.Size.Height - btnCut.Size.Height + 50)

            btnCopy.Location = New Point(25, Me.Size.Height - btnCopy.Size.Height + 50)

            btnPaste.Location = New Point(49, Me.Size.Height - btnPaste.Size.Height + 50)

            btnAquire.Location = New Point(76, Me.Size.Height - btnAquire.Size.Height + 50)

            btnFullSize.Location = New Point(101, Me.Size.Height - btnFullSize.Size.Height + 50)
        End Sub

        Private Sub Me_MouseEnter()

        End Sub

        Private Sub Me_MouseLeave() Handles Me.MouseLeave

        End Sub


        ''' <summary>
        ''' Asks first, with No as the default button; on Yes it clears the picture and writes
        ''' Nothing to the bound field through SetValue.
        ''' </summary>
        Public Sub ClearImage()
            If MessageBox.Show("Remove this image?", "Image", MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
                       = DialogResult.Yes Then
                Me.Image = Nothing
                SetValue()
            End If
        End Sub

        ''' <summary>
        ''' After confirmation the image is taken only when the clipboard holds bitmap data;
        ''' otherwise nothing changes and nothing is written back.
        ''' </summary>
        Public Sub PasteImage()
            If MessageBox.Show("Paste image from clipboard?", "Image", MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = _
                               DialogResult.Yes Then
                If Clipboard.GetDataObject.GetDataPresent(DataFormats.Bitmap) Then
                    Me.Image = CType(Clipboard.GetDataObject.GetData(DataFormats.Bitmap), Image)
                    SetValue()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Puts the current Image object on the clipboard; with no image, confirming does nothing.
        ''' </summary>
        Public Sub CopyImage()
            If MessageBox.Show("Copy image to clipboard?", "Image", MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
                                = DialogResult.Yes Then
                If Me.Image IsNot Nothing Then
                    Clipboard.SetDataObject(Me.Image)
                End If
            End If
        End Sub

        Public Sub btnCut_click()
            Me.ClearImage()
        End Sub

        Public Sub btnCopy_click()
            Me.CopyImage()
        End Sub

        Public Sub btnPaste_click()
            Me.PasteImage()
        End Sub

        ''' <summary>
        ''' Lets the user pick an image file and stores it in the bound field. Without a resolved
        ''' descriptor, which covers an unbound control, it returns before the dialog opens. The
        ''' dialog starts in the user's My Documents folder and lists BMP, JPG, GIF and PNG files.
        ''' </summary>
        Private Sub getImage()

            Try
                If Me.actDBFieldDescriptor Is Nothing Then
                    Exit Sub
                End If

                Dim desktoparea As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                Dim iBrowse As New OpenFileDialog()

                iBrowse.Filter = "Image Files(*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"
                iBrowse.InitialDirectory = desktoparea
                iBrowse.Title = "Impact"

                If iBrowse.ShowDialog() = DialogResult.OK Then
                    ' The file is read into memory so it is not kept locked. A file that cannot
                    ' be read is logged and nothing is saved.
                    Dim oldImage As Image = Me.Image
                    Me.Image = System.Drawing.Image.FromStream(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(iBrowse.FileName)))
                    If oldImage IsNot Nothing Then oldImage.Dispose()
                    SetValue()
                End If

            Catch ex As Exception
                ' The log tag names the mouse-click path even though the button path also comes
                ' here.
                Gallanex.Common.Utilities.LogError.Write(ex, "Me_MouseClick")
            End Try

        End Sub

        ''' <summary>
        ''' Clicks on the child buttons go to those buttons; only clicks on the picture area itself
        ''' reach this handler.
        ''' </summary>
        Private Sub Me_MouseClick() Handles Me.MouseClick
            getImage()
        End Sub

        Public Sub btnAquire_click()
            getImage()
        End Sub

        ''' <summary>
        ''' Opens the image in a modal, resizable window, zoomed to fit. It skips a missing image
        ''' and an image that is at most 1 pixel in both directions; a 1x50 image is still shown.
        ''' The window is sized to the image plus room for its frame: a 640x480 image gives a window
        ''' 650 wide and 510 high.
        ''' </summary>
        Public Sub btnFullSize_click()
            Try

                If Me.Image Is Nothing Then
                    Exit Sub
                ElseIf Me.Image.Height <= 1 And Me.Image.Width <= 1 Then
                    Exit Sub
                End If

                ' Using disposes the form once the modal dialog closes.
                Using frm As New Form
                frm.Height = Me.Image.Height + 30
                frm.Width = Me.Image.Width + 10
                Dim pic As New PictureBox
                pic.SizeMode = PictureBoxSizeMode.Zoom
                pic.Dock = DockStyle.Fill

                frm.Controls.Add(pic)
                pic.Image = (Me.Image)
                frm.ShowDialog()
                End Using
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "btnFullSize_click")
            End Try
        End Sub

        ''' <summary>
        ''' Runs the configuration wizard. When bound, the wizard is given the framework, table
        ''' type, a fixed field data type and the entity name; OK copies dock, size mode, column and
        ''' field and refreshes the design label. When unbound, OK copies the chosen image and sets
        ''' ColumnName to "picture". Returns True on OK and False on cancel or error; only the OK
        ''' paths reset RunDesignerWizard to False.
        ''' </summary>
        Friend Function LoadPreferences() As Boolean
            Try
                Me.RunDesignerWizard = True

                If Me.isBound = True Then
                    ShowButtons()
                    Dim wzd As New wzdPictureBox(Me, Me.HostFramework, Me.TableType, CType(14, FieldDataType), Me.EntityName, "", True)
                    If wzd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        Me.Dock = wzd.PictureGallanex1.Dock
                        Me.SizeMode = wzd.PictureGallanex1.SizeMode


                        ' In design mode the ColumnName setter only stores the value, so no
                        ' descriptor lookup or event hookup happens here.
                        Me.ColumnName = wzd.GetColumnName
                        Me.FieldName = wzd.GetFieldName
                        Me.Text = Me.FieldName


                        RefreshDesignUI()

                    Else
                        ' A cancel marks the control as unselected only when no field was chosen
                        ' before, so cancelling a later edit keeps the earlier choice.
                        If Me.FieldName = String.Empty Then
                            Me.ColumnName = UnSelectedFieldName
                            Me.FieldName = UnSelectedFieldName
                            Me.BackColor = Color.LightGray
                        End If

                        Return False
                    End If
                Else
                    Dim wzd As New wzdPictureBox(Me)
                    If wzd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        Me.Image = wzd.PictureGallanex1.Image

                        Me.Dock = wzd.PictureGallanex1.Dock
                        Me.SizeMode = wzd.PictureGallanex1.SizeMode
                        Me.ColumnName = "picture"
                    Else
                        Me.ColumnName = UnSelectedFieldName
                        Me.BackColor = Color.LightGray

                        Return False
                    End If
                End If
                Me.RunDesignerWizard = False
                Return True
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "CompanyTextBox:LoadPreferences")
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Writes Me.Image, which may be Nothing, into the bound field of the record that TableType
        ''' selects: the host's current contact, company, group or opportunity, or the binding
        ''' source's Current item for custom tables. Without a descriptor nothing is written. A
        ''' failure is shown in a message box and logged.
        ''' </summary>
        Private Sub SetValue()

            Try
                Dim value As Object = Me.Image

                Select Case Me.TableType
                    Case ACTData.ACTTableName.TBL_CONTACT
                        If Me.actDBFieldDescriptor IsNot Nothing Then
                            Me.actDBFieldDescriptor.SetValue(Me.HostApplication.ApplicationState.CurrentContact, value)

                        End If
                    Case ACTData.ACTTableName.TBL_COMPANY

                        If Me.actDBFieldDescriptor IsNot Nothing Then
                            Me.actDBFieldDescriptor.SetValue(Me.HostApplication.ApplicationState.CurrentCompany, value)
                        End If
                    Case ACTData.ACTTableName.TBL_GROUP

                        If Me.actDBFieldDescriptor IsNot Nothing Then
                            Me.actDBFieldDescriptor.SetValue(Me.HostApplication.ApplicationState.CurrentGroup, value)
                        End If
                    Case ACTData.ACTTableName.TBL_OPPORTUNITY

                        If Me.actDBFieldDescriptor IsNot Nothing Then
                            Me.actDBFieldDescriptor.SetValue(Me.HostApplication.ApplicationState.CurrentOpportunity, value)
                        End If
                    Case ACTData.ACTTableName.TBL_CUSTOM

                        If Me.actDBFieldDescriptor IsNot Nothing Then
                            Me.actDBFieldDescriptor.SetValue(Me.EntityBindingSource.Current, value)
                        End If

                    Case ACTData.ACTTableName.TBL_ACTIVITY

                End Select
                Exit Sub
            Catch ex As Exception
                MessageBox.Show("Error in SetValue: " + ex.Message)
                Gallanex.Common.Utilities.LogError.Write(ex, "BaseControl:SetValue")

            End Try

        End Sub

        ''' <summary>
        ''' Reloads the image from the bound field. All handlers are detached first; an unbound
        ''' control returns at that point with them still detached. Otherwise the descriptor's value
        ''' for the current record is cast to Image (Nothing stays Nothing, while a non-image value
        ''' throws and is logged), and Addhandlers wires everything up again.
        ''' </summary>
        Private Sub RefreshUI()
            Try

                RemoveHandlers()
                If Me.isBound = False Then
                    Exit Sub
                End If

                Select Case Me.TableType

                    Case ACTData.ACTTableName.TBL_CONTACT
                        If Me.actDBFieldDescriptor IsNot Nothing Then
                            Me.Image = CType(Me.actDBFieldDescriptor.GetValue(Me.HostApplication.ApplicationState.CurrentContact), Image)
                        Else
                            Me.Image = Nothing
                        End If

                    Case ACTData.ACTTableName.TBL_COMPANY
                        If Me.actDBFieldDescriptor IsNot Nothing Then
                            Me.Image = CType(Me.actDBFieldDescriptor.GetValue(Me.HostApplication.ApplicationState.CurrentCompany), Image)

                        Else
                            Me.Image = Nothing
                        End If

                    Case ACTData.ACTTableName.TBL_GROUP
                        If Me.actDBFieldDescriptor IsNot Nothing Then
                            Me.Image = CType(Me.actDBFieldDescriptor.GetValue(Me.HostApplication.ApplicationState.CurrentGroup), Image)

                        Else
                            Me.Image = Nothing
                        End If

                    Case ACTData.ACTTableName.TBL_OPPORTUNITY

                        If Me.actDBFieldDescriptor IsNot Nothing Then
                            ' Opportunity and custom tables check that a record exists before
                            ' reading it and clear the image when it does not.
                            If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                                Me.Image = CType(Me.actDBFieldDescriptor.GetValue(Me.HostApplication.ApplicationState.CurrentOpportunity), Image)
                            Else
                                Me.Image = Nothing
                            End If
                        Else
                            Me.Image = Nothing
                        End If


                    Case ACTData.ACTTableName.TBL_CUSTOM
                        If Me.actDBFieldDescriptor IsNot Nothing Then
                            If Me.EntityBindingSource IsNot Nothing Then
                                Me.Image = CType(Me.actDBFieldDescriptor.GetValue(Me.EntityBindingSource.Current), Image)

                            Else
                                Me.Image = Nothing

                            End If
                        Else
                            Me.Image = Nothing
                        End If
                    Case ACTData.ACTTableName.TBL_ACTIVITY

                End Select

                Addhandlers()

            Catch ex As Exception

                Gallanex.Common.Utilities.LogError.Write(ex, "PictureGallanex:RefreshUI")
            End Try

        End Sub


        ''' <summary>
        ''' Fires when the current record changes. It moves the FieldChanged subscription onto the
        ''' new current record of the TableType kind; removing first means a record that was already
        ''' hooked ends up with a single subscription from this handler. Custom and activity tables
        ''' have no field-change wiring here.
        ''' </summary>
        Private Sub Math_CurrentContactChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Try
                Select Case Me.TableType

                    Case ACTData.ACTTableName.TBL_CONTACT
                        RemoveHandler HostApplication.ApplicationState.CurrentContact.Fields.FieldChanged, AddressOf Master_FieldChanged
                        AddHandler HostApplication.ApplicationState.CurrentContact.Fields.FieldChanged, AddressOf Master_FieldChanged


                    Case ACTData.ACTTableName.TBL_COMPANY
                        RemoveHandler HostApplication.ApplicationState.CurrentCompany.Fields.FieldChanged, AddressOf Master_FieldChanged
                        AddHandler HostApplication.ApplicationState.CurrentCompany.Fields.FieldChanged, AddressOf Master_FieldChanged
                    Case ACTData.ACTTableName.TBL_GROUP
                        RemoveHandler HostApplication.ApplicationState.CurrentGroup.Fields.FieldChanged, AddressOf Master_FieldChanged
                        AddHandler HostApplication.ApplicationState.CurrentGroup.Fields.FieldChanged, AddressOf Master_FieldChanged
                    Case ACTData.ACTTableName.TBL_OPPORTUNITY
                        RemoveHandler HostApplication.ApplicationState.CurrentOpportunity.Fields.FieldChanged, AddressOf Master_FieldChanged
                        AddHandler HostApplication.ApplicationState.CurrentOpportunity.Fields.FieldChanged, AddressOf Master_FieldChanged

                    Case ACTData.ACTTableName.TBL_CUSTOM

                    Case ACTData.ACTTableName.TBL_ACTIVITY

                End Select
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "BaseControl:Math_CurrentContactChanged")
            End Try
        End Sub

        ''' <summary>
        ''' Refreshes only when the changed field is the bound one. The incoming name is upper-cased
        ''' and trimmed, then compared exactly with the descriptor's Name: " photo " becomes "PHOTO"
        ''' and matches a field named "PHOTO", but not one named "Photo". Custom and activity tables
        ''' never refresh from this event.
        ''' </summary>
        Private Sub Master_FieldChanged(ByVal fieldName As String)
            Try

                If Me.actDBFieldDescriptor IsNot Nothing Then

                    Select Case Me.TableType

                        Case ACTData.ACTTableName.TBL_CONTACT
                            If fieldName.ToUpper().Trim() = Me.actDBFieldDescriptor.Name Then
                                RefreshUI()
                            End If

                        Case ACTData.ACTTableName.TBL_COMPANY

                            If fieldName.ToUpper().Trim() = Me.actDBFieldDescriptor.Name Then
                                RefreshUI()
                            End If

                        Case ACTData.ACTTableName.TBL_GROUP
                            If fieldName.ToUpper().Trim() = Me.actDBFieldDescriptor.Name Then
                                RefreshUI()
                            End If

                        Case ACTData.ACTTableName.TBL_OPPORTUNITY
                            If fieldName.ToUpper().Trim() = Me.actDBFieldDescriptor.Name Then
                                RefreshUI()
                            End If

                        Case ACTData.ACTTableName.TBL_CUSTOM


                        Case ACTData.ACTTableName.TBL_ACTIVITY

                    End Select

                End If
            Catch ex As Exception

                Gallanex.Common.Utilities.LogError.Write(ex, "PictureGallanex:Master_FieldChanged")
            End Try

        End Sub

        ''' <summary>
        ''' Mirror of Addhandlers. Removing a handler that is not subscribed is a no-op for VB
        ''' events, so this is safe to call before anything was added. Field-change handlers are
        ''' removed only from records that are current at this moment.
        ''' </summary>
        Private Sub RemoveHandlers()

            RemoveHandler Me.MouseEnter, AddressOf Me.Me_MouseEnter
            If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
                RemoveHandler HostApplication.ApplicationState.CurrentContact.Fields.FieldChanged, AddressOf Master_FieldChanged
            End If

            RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.CurrentContactChanged, RefreshDetailsEventHandler
            If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                RemoveHandler HostApplication.ApplicationState.CurrentCompany.Fields.FieldChanged, AddressOf Master_FieldChanged
            End If

            RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.CurrentCompanyChanged, RefreshDetailsEventHandler

            If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                RemoveHandler HostApplication.ApplicationState.CurrentGroup.Fields.FieldChanged, AddressOf Master_FieldChanged
            End If

            RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.CurrentGroupChanged, RefreshDetailsEventHandler

            If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                RemoveHandler HostApplication.ApplicationState.CurrentOpportunity.Fields.FieldChanged, AddressOf Master_FieldChanged
            End If

            RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshDetailsEventHandler

            ' A fresh delegate is enough to remove the earlier one, because delegates with the
            ' same target and method compare equal.
            RemoveHandler HostApplication.ApplicationState.LayoutChanged, New Act.UI.ActApplicationState.LayoutChangeHandler(AddressOf Me.ACTAppState_LayoutChanged)
            RemoveHandler HostApplication.ApplicationState.LayoutChanging, New Act.UI.ActApplicationState.LayoutChangingHandler(AddressOf Me.ACTAppState_LayoutChanging)
            RemoveHandler HostApplication.ApplicationState.LayoutLoaded, New Act.UI.ActApplicationState.LayoutChangeHandler(AddressOf Me.ACTAppState_LayoutLoaded)
            RemoveHandler HostApplication.ApplicationState.LayoutLoading, New Act.UI.ActApplicationState.LayoutChangeHandler(AddressOf Me.ACTAppState_LayoutLoading)

            If Me.EntityBindingSource IsNot Nothing Then
                RemoveHandler EntityBindingSource.CurrentItemChanged, RefreshListDetailsEventHandler
            End If


        End Sub

        ''' <summary>
        ''' This signature has to match the host's LayoutChangingHandler; leaving cea.Cancel
        ''' untouched lets the layout change go ahead.
        ''' </summary>
        Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo, ByVal cea As System.ComponentModel.CancelEventArgs)
            Try

            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "PictureGallanex:ACTAppState_LayoutChanging")
            End Try
        End Sub

        Private Sub ACTAppState_LayoutLoaded(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
            Try

            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "PictureGallanex:ACTAppState_LayoutLoaded")
            End Try
        End Sub

        Private Sub ACTAppState_LayoutLoading(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
            Try

            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "PictureGallanex:ACTAppState_LayoutLoading")
            End Try
        End Sub

        Private Sub ACTAppState_LayoutChanged(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
            Try

            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "PictureGallanex:ACTAppState_LayoutChanged")
            End Try
        End Sub


    End Class
End Namespace
