' Creates a document from a template for the record this button is bound to, and then prints,
' exports or mails it. At design time the template path, the BeforeAttach and AfterAttach codes,
' and EntityName are set. At run time the host supplies HostFramework, HostApplication,
' EntityManager and EntityBindingSource. On click the handler collects the first linked contact,
' company, group and opportunity of the current record, and maps the two integer codes to
' DocumentType and DocumentAction values. It rewrites a .repx template path to the workgroup's
' report folder and hands everything to Document.EntityCreateFromTemplate. Errors are caught and
' shown in a message box.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.UI.Core
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.UI.ctKeys
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Views
Imports Gallanex.Impact
Imports Gallanex.UI.Designer
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraEditors

Namespace CustomControls
    <ToolboxBitmap(GetType(Button))>
    Partial Public Class ButtonPrintDocumentGallanex '(* Reference ButtonGallanex for Math Button Approach *)    
        Inherits ButtonGallanex

#Region "Properties"

        Private _ACTField As String = String.Empty
        ''' <summary>
        ''' Reads always give "Button", whatever was assigned. An assigned value is kept only in
        ''' _ACTField, and the getter never returns it.
        ''' </summary>
        <Browsable(False)>
        Public Property ACTField() As String
            Get
                Return "Button"
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        Private _ACTBindable As Boolean = True
        <Browsable(False)>
        <Description("Is this Bindable ")>
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal Value As Boolean)
                _ACTBindable = Value
            End Set
        End Property

        ''' <summary>
        ''' Always returns the fixed string "Text", whatever the button's state.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "Text"
            End Get
        End Property

        Private _isEnabled As Boolean = True
        <Browsable(False)>
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                '(* Set background color based on enable state *)
                If value = False Then
                    ' Turning the button off copies the parent's back colour, or the inherited
                    ' default before the button sits on a parent. Turning it on always sets white.
                    If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If

                ' Invalidate only queues a repaint so the new back colour shows. The inherited
                ' Enabled property is never changed here, so the button still raises Click.
                Me.Invalidate()
            End Set
        End Property
        Private _isVisible As Boolean = True
        ''' <summary>
        ''' Setting this only stores the flag and repaints. The inherited Visible property stays as
        ''' it was.
        ''' </summary>
        <Browsable(False)>
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value

                Me.Invalidate()
            End Set
        End Property
        Private _tooltip As String = String.Empty
        ''' <summary>
        ''' The text is stored and a repaint is requested. No ToolTip component is attached in this
        ''' class.
        ''' </summary>
        <Browsable(True)>
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

#End Region
        Private _ACTisRemovable As Boolean = True

        Private _ACTFieldType As Act.Framework.Database.FieldDataType

        Private _ACTSecurity As String = String.Empty
        ''' <summary>
        ''' Kept as a plain string and edited through myFormPropertyEditor in a property grid. The
        ''' click handler does not consult it.
        ''' </summary>
        <Browsable(False)>
        <Category("ACT!"), Description("The users and/or teams which have privileges to this feild"),
            Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        Private _MathFunction As String = ""

        Private dsMathFunctions As DataSet = Nothing

        ''' <summary>
        ''' This field backs TemplateNameAndPath, even though it is declared above the TemplateEmail
        ''' property.
        ''' </summary>
        Private _TemplateNameAndPath As String = String.Empty
        ''' <summary>
        ''' The value is stored for the designer. The click handler reads only TemplateNameAndPath,
        ''' never this one.
        ''' </summary>
        <Category("Custom"), Browsable(True),
        DefaultValue(True),
        Description("Email Template")>
        Public Property TemplateEmail() As String
            Get
                Return _TemplateEmail

            End Get
            Set(ByVal value As String)
                _TemplateEmail = value

            End Set
        End Property

        ''' <summary>
        ''' This field backs the TemplateEmail property above.
        ''' </summary>
        Private _TemplateEmail As String = String.Empty
        ''' <summary>
        ''' Setting the path also sets the button caption to the value returned by
        ''' Computer.JustFileNameNoExt. The "[Template]" caption from the constructor therefore
        ''' lasts only until a template is assigned, and a click that rewrites a .repx path sets the
        ''' caption again.
        ''' </summary>
        <Category("Custom"), Browsable(True),
        DefaultValue(True),
        Description("Document Template")>
        Public Property TemplateNameAndPath() As String
            Get
                Return _TemplateNameAndPath

            End Get
            Set(ByVal value As String)
                _TemplateNameAndPath = value
                Me.Text = Computer.JustFileNameNoExt(value)
            End Set
        End Property
        Private _PreviewEmail As Boolean = False
        ''' <summary>
        ''' The value is stored only. The click handler passes fixed True flags to
        ''' EntityCreateFromTemplate and does not read this property.
        ''' </summary>
        <Category("Custom"), Browsable(True),
        DefaultValue(True),
        Description("Preview befor sending the email")>
        Public Property PreviewEmail() As Boolean
            Get
                Return _PreviewEmail

            End Get
            Set(ByVal value As Boolean)
                _PreviewEmail = value

            End Set
        End Property

        Private _BeforeAttach As Integer = 0
        ''' <summary>
        ''' The integer code is mapped to a DocumentType in the click handler, and values outside 0
        ''' to 5 fall back to Attach_PDF.
        ''' </summary>
        <Category("Custom"), Browsable(True),
        DefaultValue(0),
        Description("Action to take")>
        Public Property BeforeAttach() As Integer
            Get
                Return _BeforeAttach

            End Get
            Set(ByVal value As Integer)
                _BeforeAttach = value
                ' Codes 3 and 4 switch the icon to the mail image. ImageList keys are looked up
                ' without regard to case, so "EMAIL" finds the "email" entry. Any other code
                ' leaves the current icon as it is, so the icon does not switch back to print.
                If value = 3 Or value = 4 Then
                    Me.ImageKey = "EMAIL"
                End If
            End Set
        End Property
        Private _AfterAttach As Integer = 0
        ''' <summary>
        ''' The integer code is mapped to a DocumentAction in the click handler, and values outside
        ''' 0 to 5 fall back to Print.
        ''' </summary>
        <Category("Custom"), Browsable(True),
        DefaultValue(0),
        Description("Document Format")>
        Public Property AfterAttach() As Integer
            Get
                Return _AfterAttach

            End Get
            Set(ByVal value As Integer)
                _AfterAttach = value

            End Set
        End Property
        Private _CreateTypeDefault As Integer = 0
        ''' <summary>
        ''' Stored for the designer only; the click handler does not read it.
        ''' </summary>
        <Category("Custom"), Browsable(True),
        DefaultValue(0),
        Description("Default Type")>
        Public Property CreateTypeDefault() As Integer
            Get
                Return _CreateTypeDefault

            End Get
            Set(ByVal value As Integer)
                _CreateTypeDefault = value

            End Set
        End Property

        ''' <summary>
        ''' The button owns this list, which holds the two embedded images keyed "print" and
        ''' "email". The constructor assigns it to the button's ImageList property.
        ''' </summary>
        Private imgList As New ImageList

        Private _RunDesignerWizard As Boolean = True
        ''' <summary>
        ''' A stored flag with a default of True. The click handler does not read it.
        ''' </summary>
        Public Property RunDesignerWizard() As Boolean
            Get
                Return _RunDesignerWizard
            End Get
            Set(ByVal Value As Boolean)
                _RunDesignerWizard = Value
            End Set
        End Property
        ''' <summary>
        ''' Returns the same fixed name whatever RunDesignerWizard holds.
        ''' </summary>
        Public ReadOnly Property RunDesignerWizardName() As String
            Get
                Return "EditorGetPrintDocument"
            End Get
        End Property

        Public Sub New()
            ' With DialogResult None, clicking the button does not close a modal form that
            ' contains it.
            Me.DialogResult = DialogResult.None
            '(* Set Defaults *)
            Me.Text = "[Template]"
            Me.Width = 140
            Me.Height = 30

            ' Both images are added before ImageKey and ImageList are set, so the "print" key
            ' already exists when the list is attached.
            imgList.Images.Add("print", Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("printer.png"))
            imgList.Images.Add("email", Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("email.png"))
            '(* Enable Visual Styles *)
            Me.UseVisualStyleBackColor = True
            ' The 10-pixel left padding, with the image aligned middle-left, keeps the icon away
            ' from the button's left edge and clear of the caption.
            Me.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
            Me.ImageAlign = ContentAlignment.MiddleLeft
            Me.ImageKey = "print"
            Me.ImageList = imgList
        End Sub

        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        '(* Button Click Event *)
        Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
            ' The design-mode check sits inside the Try, so even the guard's surroundings report
            ' errors through the message boxes below.
            Try
                ' Clicks on the design surface do nothing.
                If Not Me.DesignMode Then
                    ' The wait cursor is not restored in this handler. WinForms resets
                    ' Cursor.Current once the message loop processes input again.
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    Dim DatabasePath = String.Empty
                    ' When no one is logged on, the path stays empty and the name stays
                    ' "_Startup", and preferences load for that name. Later steps that need the
                    ' workgroup path or the current record will then fail and be reported by the
                    ' Catch.
                    Dim DatabaseName = "_Startup"
                    If HostFramework.IsLoggedOn Then
                        DatabasePath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                        DatabaseName = HostFramework.CurrentDatabase
                    End If
                    ' A new preferences object is built on every click from the user's Personal
                    ' folder, so nothing is cached between clicks.
                    Preferences = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\", DatabasePath, DatabaseName)
                    Preferences.CurrentDatabaseName = DatabaseName

                    ' The math-function table for EntityName is reloaded on each click into the
                    ' field dsMathFunctions.
                    dsMathFunctions = Preferences.GetMathFunctionsDataSet(EntityName)
                    Dim companies As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                    Dim parentManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

                    Dim contact As Act.Framework.Contacts.Contact = Nothing
                    Dim oCompany As Act.Framework.Companies.Company = Nothing
                    Dim group As Act.Framework.Groups.Group = Nothing
                    Dim opportunity As Act.Framework.Opportunities.Opportunity = Nothing

                    Dim EntityListContacts As Act.Framework.Contacts.ContactList = Nothing
                    Dim EntityListCompanies As Act.Framework.Companies.CompanyList = Nothing
                    Dim EntityListGroups As Act.Framework.Groups.GroupList = Nothing
                    Dim EntityListOpportunities As Act.Framework.Opportunities.OpportunityList = Nothing

                    ' EntityBindingSource.Current is typed Object, so these four calls are bound
                    ' at run time. If there is no current item, or the item lacks these methods,
                    ' an exception is thrown and the Catch below reports it.
                    EntityListContacts = EntityBindingSource.Current.GetContacts(Nothing)
                    EntityListCompanies = EntityBindingSource.Current.GetCompanies(Nothing)
                    EntityListGroups = EntityBindingSource.Current.GetGroups(Nothing)
                    EntityListOpportunities = EntityBindingSource.Current.GetOpportunities(Nothing)


                    ' Each list contributes only its first item. For example, a record linked to
                    ' three contacts sends only the contact at index 0. An empty list, or one that
                    ' is Nothing, leaves that argument as Nothing.
                    If EntityListContacts IsNot Nothing Then
                        If EntityListContacts.Count > 0 Then
                            contact = EntityListContacts(0)
                        End If
                    End If

                    If EntityListCompanies IsNot Nothing Then
                        If EntityListCompanies.Count > 0 Then
                            oCompany = EntityListCompanies(0)
                        End If
                    End If

                    If EntityListGroups IsNot Nothing Then
                        If EntityListGroups.Count > 0 Then
                            group = EntityListGroups(0)
                        End If
                    End If

                    If EntityListOpportunities IsNot Nothing Then
                        If EntityListOpportunities.Count > 0 Then
                            opportunity = EntityListOpportunities(0)
                        End If
                    End If

                    Dim parentEntity As CustomSubEntityGallanex = Nothing
                    Dim parentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

                    ' Both lookups use the same current record and EntityManager, so they fail
                    ' together when either is unset.
                    parentEntity = CustomSubEntity.GetParentEntityItem(HostFramework, EntityBindingSource.Current, EntityManager)
                    parentEntityManager = CustomSubEntity.GetParentEntityManager(HostFramework, EntityBindingSource.Current, EntityManager)

                    ' The document engine reads its preferences from a separate folder under the
                    ' user's Personal folder. This object is passed to EntityCreateFromTemplate as
                    ' prefDs.
                    Dim prefDs = New Gallanex.Common.DocEngine.PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V11\\Gallanex.Common.DocEngine\")

                    ' prefRow is never assigned, so EntityCreateFromTemplate always receives
                    ' Nothing for it.
                    Dim prefRow As DataRow = Nothing

                    Dim printPreview = True
                    Dim beforeExportVal As Gallanex.Common.Utilities.GallanexEnumorators.DocumentType
                    Dim afterExportVal As Gallanex.Common.Utilities.GallanexEnumorators.DocumentAction


                    ' Maps AfterAttach by value. For example, 2 gives Reveal, 5 gives
                    ' E_mail_Document, and 7 or -1 falls to Print.
                    Select Case Me.AfterAttach
                        Case 0
                            afterExportVal = DocumentAction.Print
                        Case 1
                            afterExportVal = DocumentAction.Print_to_PDF
                        Case 2
                            afterExportVal = DocumentAction.Reveal
                        Case 3
                            afterExportVal = DocumentAction.E_mail_PDF
                        Case 4
                            afterExportVal = DocumentAction.E_mail_Rich_Text
                        Case 5
                            afterExportVal = DocumentAction.E_mail_Document
                        Case Else
                            afterExportVal = DocumentAction.Print
                    End Select

                    ' Several BeforeAttach codes share a result: 0, 2 and any unknown value give
                    ' Attach_PDF, and 1 and 5 give Attach_Rich_Text. Only 3 and 4 select the
                    ' e-mail types, the same codes that switch the icon in the BeforeAttach
                    ' setter.
                    Select Case Me.BeforeAttach
                        Case 0
                            beforeExportVal = DocumentType.Attach_PDF
                        Case 1
                            beforeExportVal = DocumentType.Attach_Rich_Text
                        Case 2
                            beforeExportVal = DocumentType.Attach_PDF
                        Case 3
                            beforeExportVal = DocumentType.E_mail_PDF
                        Case 4
                            beforeExportVal = DocumentType.E_mail_Rich_Text
                        Case 5
                            beforeExportVal = DocumentType.Attach_Rich_Text
                        Case Else
                            beforeExportVal = DocumentType.Attach_PDF
                    End Select
                    ' A .repx template always loads from the workgroup's Gallanex\ReportsX folder,
                    ' so "D:\Old\Sales.repx" becomes "<workgroup>\Gallanex\ReportsX\Sales.repx".
                    ' The test ignores case. The new path is written back to the property, which
                    ' also resets the button text, and later clicks keep the rewritten path.
                    If Me.TemplateNameAndPath.ToUpper.EndsWith(".REPX") Then
                        Me.TemplateNameAndPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\ReportsX\" & Computer.JustFileName(Me.TemplateNameAndPath)
                    End If


                    ' This call receives the resolved template path, the two mapped enum values,
                    ' the first linked contact, company, group and opportunity, the current
                    ' record, the button's EntityManager and EntityName, and prefDs. The two
                    ' trailing flags are fixed at True.
                    Document.EntityCreateFromTemplate(Nothing, HostApplication, HostFramework, EntityName, prefRow, EntityManager, EntityBindingSource.Current, contact, oCompany, group, opportunity, Nothing, Me.TemplateNameAndPath, beforeExportVal, afterExportVal, prefDs, True, True)
                End If
            Catch ex As Exception
                ' When there is an inner exception, its message is shown first with the title
                ' "Test". Otherwise only the outer message is shown, titled "Print Document".
                If ex.InnerException IsNot Nothing Then
                    MessageBox.Show(ex.InnerException.Message & vbCr & vbCr & ex.Message, "Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show(ex.Message, "Print Document", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End Try
        End Sub
#Region "CustomEntity"
        ''' <summary>
        ''' Used for two lookups on click: GetMathFunctionsDataSet and the document's entity. The
        ''' TypeConverter offers the allowed names in the property grid.
        ''' </summary>
        Private _EntityName As String = String.Empty
        ''' <summary>
        ''' The name of the Entity
        ''' </summary>
        ''' <remarks>
        ''' This is used to identify the correct DataSet/BindingSource for Metadata
        ''' </remarks>
        <Browsable(True), Category("ACT!")>
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(value As String)
                _EntityName = value
            End Set
        End Property
        Private _EntityDescriptor As CustomEntityDescriptor
        ''' <summary>
        ''' The Entity which is associated with this Form
        ''' </summary>
        ''' <remarks>
        ''' This is set in ucDockedFormEditorCustomEntity
        ''' </remarks>
        <Browsable(True)>
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' Must be set before a click. It feeds the parent lookups and the document call.
        ''' </summary>
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        ''' <summary>
        ''' The Manager for the Entity for instances that don't belong to a form, button, menu etc
        ''' </summary>
        ''' <remarks>
        ''' This is set in frmDocked
        ''' </remarks>
        <Browsable(False)>
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
            End Set
        End Property
        ''' <summary>
        ''' The Current item of this source is the record every click works on, so it must be set
        ''' and positioned before the button is pressed.
        ''' </summary>
        Private _EntityBindingSource As BindingSource
        ''' <summary>
        ''' The BindingSource defined on the mainform
        ''' </summary>
        ''' <remarks>
        ''' This is set in frmDockedForm
        ''' </remarks>
        <Browsable(False)>
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(value As BindingSource)
                _EntityBindingSource = value
            End Set
        End Property
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        ''' <summary>
        ''' A DataList which holds the records
        ''' </summary>
        <Browsable(False)>
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property
        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Reads straight through EntityDescriptor, so it throws a NullReferenceException
                ' while no descriptor has been assigned.
                Return EntityDescriptor.DisplayName
            End Get
        End Property
        Private _EntityIcon As Icon
        <Browsable(False)>
        Public Property EntityIcon() As Icon
            Get
                Return _EntityIcon
            End Get
            Set(value As Icon)
                _EntityIcon = value
            End Set
        End Property
        Private _EntityBitMap As Bitmap
        <Browsable(False)>
        Public Property EntityBitMap() As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property
        ''' <summary>
        ''' The click reads HostFramework for the login state and the workgroup path, and it passes
        ''' HostApplication on. Both must be set before run-time use.
        ''' </summary>
        <Browsable(False)>
        Public Property HostFramework() As ActFramework
        Public Property HostApplication() As Act.UI.ActApplication
#End Region

        ''' <summary>
        ''' Replaced with a new instance on every click.
        ''' </summary>
        Private Preferences As Preferences_Impact

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
    End Class
End Namespace
