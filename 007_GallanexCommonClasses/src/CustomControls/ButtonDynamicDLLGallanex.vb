' Defines two toolbox buttons for custom entity forms built on the Act framework, each running
' user-chosen code when clicked, plus an empty designer component. ButtonDynamicDLLGallanex
' resolves a plug-in assembly from its DllFileName, DllClass and DllMethod properties. It creates
' the class by reflection and invokes the method, passing the button's parent form.
' ButtonMapitGallanex keeps a VB code snippet, seeded in its constructor with an address-mapping
' routine, and hands it to CompilerDynamicVB with the host objects and the form. Both buttons log
' click failures under "RunCode" instead of letting them leave the event, and both carry entity
' properties that the hosting form fills in.
Imports System.ComponentModel
Imports Act.Framework.CustomEntities
Imports System.Runtime.InteropServices

Namespace CustomControls

    ''' <remarks>Added 6/30/10</remarks>
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
    Public Class ButtonDynamicDLLGallanex : Inherits Windows.Forms.Button

#Region " Private classes "

        ''' <summary>
        ''' Plug-in settings read by Button_Click on every click. Nothing is cached, so a change
        ''' made between clicks takes effect on the next click.
        ''' </summary>
        Private _DllFileName As String = String.Empty
        Private _DllClass As String = String.Empty
        Private _DllMethod As String = String.Empty
        Private _tooltip As String = String.Empty
        Private _buttontext As String = String.Empty
        ''' <summary>
        ''' Host references are stored for the hosting form to set and read back. The click handler
        ''' in this class does not use them.
        ''' </summary>
        Private _HostApplication As Act.UI.ActApplication
        Private _HostFramework As Act.Framework.ActFramework

        Private Declare Auto Function LoadLibrary Lib "kernel32" (ByVal LibFilePath As String) As Integer
        Private Declare Function GetProcAddress Lib "kernel32" (ByVal ModuleHandle As Integer, ByVal ProcName As String) As Integer
        Private Declare Function FreeLibrary Lib "kernel32" (ByVal ModuleHandle As Integer) As Integer

#End Region

#Region "Properties"
        ''' <summary>
        ''' HostFramework is hidden from the property grid because it is a runtime object set by
        ''' code, not a design-time setting.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
         Public Property HostFramework() As Act.Framework.ActFramework
            Get
                Return Me._HostFramework
            End Get
            Set(ByVal Value As Act.Framework.ActFramework)
                Me._HostFramework = Value
            End Set
        End Property
        Public Property HostApplication() As Act.UI.ActApplication
            Get
                Return Me._HostApplication
            End Get
            Set(ByVal Value As Act.UI.ActApplication)
                Me._HostApplication = Value
            End Set
        End Property

        ''' <summary>
        ''' The getter and setter do no validation. Empty or missing names are only caught when the
        ''' button is clicked.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.Description("The name of the DLL to load. The DLL can be in the Plugins folder. Example 'mydll.dll'" & vbCr & "TECH NOTE: reqwuires a reference to Gallanex.Common.Classes.DLL"), _
        System.ComponentModel.Category("Custom"), _
        TypeConverter(GetType(System.Windows.Forms.Design.FileNameEditor))> _
         Public Property DllFileName() As String
            Get
                Return _DllFileName
            End Get
            Set(ByVal Value As String)
                _DllFileName = Value
            End Set
        End Property
        ''' <summary>
        ''' The class name must be namespace-qualified, because Assembly.GetType is given the string
        ''' exactly as entered and returns Nothing for a short name.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
         System.ComponentModel.Category("Custom"), _
         TypeConverter(GetType(System.Windows.Forms.Design.FileNameEditor)), _
         System.ComponentModel.Description("The name of the class to invoke in the DLL. Example: GallanexAddons.AfterDatabaseLock.SDKExample")> _
        Public Property DllClass() As String
            Get
                Return _DllClass
            End Get
            Set(ByVal Value As String)
                _DllClass = Value
            End Set
        End Property

        ''' <summary>
        ''' The method must be public, have one overload only, and take a single parameter that a
        ''' frmSubEntityItemEditGallanex can be passed to.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
         System.ComponentModel.Category("Custom"), _
         TypeConverter(GetType(System.Windows.Forms.Design.FileNameEditor)), _
         System.ComponentModel.Description("The name of the method to invoke in the class. Example: RunCustomCode" & vbCr & "Method Example: Public Shared Function RunCustomCode(ByVal form As Gallanex.Common.Classes.frmSubEntityItemEditGallanex) As Boolean")> _
        Public Property DllMethod() As String
            Get
                Return _DllMethod
            End Get
            Set(ByVal Value As String)
                _DllMethod = Value
            End Set
        End Property


        ''' <summary>
        ''' The getter falls back to the control's Text until a non-empty value has been set, so a
        ''' new button reports "DynamicDLL". The setter ignores an empty string, so ButtonText = ""
        ''' leaves both Text and the stored value unchanged.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
         System.ComponentModel.Category("Custom"), _
         System.ComponentModel.Description("The text on the button.")> _
         Public Shadows Property ButtonText() As String
            Get
                ' _buttontext only changes through the setter below, so a Text changed directly is
                ' what the getter returns while _buttontext is still empty.
                If _buttontext = String.Empty Then
                    Return Me.Text
                Else
                    Return _buttontext
                End If
            End Get
            Set(ByVal value As String)
                If value <> String.Empty Then
                    Me.Text = value
                    _buttontext = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Drawing issue solved, magic handle by calling setstyle() in constructor.
        ''' If we want to avoid .Net the letting us Draw the button, we need to handle the Paint event,
        ''' possible call Me.Paint event in it. (.NET only calls the paint event when the control has not
        ''' been draw yet, and only needs its forecolor and text, so all graphics done in the Paint event of
        ''' the control dissapears over time.)
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "Text"
            End Get
        End Property
        ''' <summary>
        ''' using an ACT Property so the secuirty system will eneble the property and disable it.
        ''' </summary>
        ''' <value>tooltip text</value>
        ''' <remarks>Added 11/01/10</remarks>
        <System.ComponentModel.Browsable(True)> _
         Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal Value As String)
                _tooltip = Value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Sets the default caption and size, then loads the marker bitmaps and takes over painting
        ''' when DesignMode reports True.
        ''' </summary>
        Sub New()
            MyBase.New()

            Me.UseVisualStyleBackColor = True
            ' DialogResult None keeps a click from closing a form that is shown as a dialog.
            Me.DialogResult = System.Windows.Forms.DialogResult.None
            Me.Text = "DynamicDLL"
            Me.Width = 140
            Me.Height = 30 '48x48 is the normal size of the control
            If Me.DesignMode = True Then
                ' The resource names must match the embedded bitmap names exactly, including the
                ' root namespace. GetManifestResourceStream returns Nothing for a mismatch, and
                ' the Bitmap constructor then throws inside the constructor.
                imgNotEnabled = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))
                imgNotVisible = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))
                ' Fuchsia pixels in the marker bitmaps become transparent, so only the marker
                ' shape covers the button face.
                imgNotEnabled.MakeTransparent(Color.Fuchsia)
                imgNotVisible.MakeTransparent(Color.Fuchsia)
                Me.SetStyle(ControlStyles.UserPaint, True)
                AddHandler Paint, AddressOf MyPaint
            End If
        End Sub

        ''' <summary>
        ''' VB runs field initializers right after MyBase.New and before the rest of the constructor
        ''' body, so these Nothing values never undo the loads made above.
        ''' </summary>
        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks>Added 12/21/08</remarks>
        Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        End Sub

        ''' <summary>
        ''' Runs on each TextChanged, including the ones raised by the constructor's caption and by
        ''' the ButtonText setter.
        ''' </summary>
        Private Sub Me_Changed() Handles Me.TextChanged
            Try
                ''|--- These method are called after the properties are changed on the control
                ''|--- by the user, we can make new assiginments as necessary
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Private Delegate Function DllSelfRegister() As Integer ' delegate for calling self register
        ''' <summary>
        ''' Mirrors the plug-in signature described on DllMethod: one frmSubEntityItemEditGallanex
        ''' argument and a Boolean result.
        ''' </summary>
        <UnmanagedFunctionPointer(System.Runtime.InteropServices.CallingConvention.Cdecl)> _
        Private Delegate Function RunCustomCode(ByVal form As frmSubEntityItemEditGallanex) As Boolean

        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks>Added 06/10/09</remarks>
        Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyClass.Click
            ' In the designer the click only selects the control. No plug-in is loaded then.
            If Not Me.DesignMode Then
                Try
                    Dim LoadDLL As System.Reflection.Assembly
                    Dim DLLName As String = String.Empty

                    ' Lookup order for DllFileName "mydll": first StartupPath\Plugins\mydll.dll,
                    ' then StartupPath\Plugins\mydll, then "mydll" as given, which is relative to
                    ' the current directory. For "mydll.dll" the first probe is "mydll.dll.dll",
                    ' which fails, so the second probe finds it.
                    If System.IO.File.Exists(Application.StartupPath & "\Plugins\" & DllFileName & ".dll") Then
                        DLLName = Application.StartupPath & "\Plugins\" & DllFileName & ".dll"

                    ElseIf System.IO.File.Exists(Application.StartupPath & "\Plugins\" & DllFileName) Then
                        DLLName = Application.StartupPath & "\Plugins\" & DllFileName

                    ElseIf System.IO.File.Exists(DllFileName) Then
                        DLLName = DllFileName

                    Else
                        ' The message always names the Plugins path with ".dll" appended, even
                        ' when DllFileName already ends in ".dll" or is a full path.
                        MessageBox.Show("File is missing: " & vbCr & Application.StartupPath & "\Plugins\" & DllFileName & ".dll", "Button", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    ' The class and method names are checked only after the file is found, so a
                    ' missing file is reported first even when all three settings are empty.
                    If DllClass = String.Empty Then
                        MessageBox.Show("Please enter the name of the class in the DLL.", "Button", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                    If DllMethod = String.Empty Then
                        MessageBox.Show("Please enter the name of the method in the class in the DLL.", "Button", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    ' LoadFrom loads the assembly into the application's domain on each click. The
                    ' shown code never unloads it.
                    LoadDLL = System.Reflection.Assembly.LoadFrom(DLLName)

                    Dim objtype As Type = LoadDLL.GetType(DllClass)
                    If objtype Is Nothing Then
                        MessageBox.Show("Class not found: " & vbCr & DllClass, "DynamicDll", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    ' CreateInstance needs a public parameterless constructor. Without one it
                    ' throws, and the catch below logs it, so the user sees no message.
                    Dim obj As Object = Activator.CreateInstance(objtype)

                    ' GetMethod by name alone throws AmbiguousMatchException when the class has
                    ' more than one public method of that name. This is why DllMethod requires a
                    ' single overload, and that exception also ends in the log.
                    If obj.GetType.GetMethod(DllMethod) Is Nothing Then
                        MessageBox.Show("Method not found: " & vbCr & DllMethod, "DynamicDll", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    ' The form is cast to frmSubEntityItemEditGallanex, so clicking from any other
                    ' form type throws an invalid cast before the plug-in runs. For a Shared
                    ' method the obj target is ignored by Invoke. Exceptions raised inside the
                    ' plug-in arrive wrapped by reflection and end up in the log under "RunCode".
                    obj.GetType.GetMethod(DllMethod).Invoke(obj, New Object() {CType(Me.FindForm(), frmSubEntityItemEditGallanex)})

                Catch ex As Exception
                    ' Every exception from loading, reflection, the cast or the plug-in itself is
                    ' written to the log, not shown to the user.
                    Gallanex.Common.Utilities.LogError.Write(ex, "RunCode")
                End Try
            End If
        End Sub

#End Region

#Region "IACTEntity Members"

        ''' <summary>
        ''' Entity settings are stored on the button for the hosting form. None of them affect the
        ''' click path above.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
          System.ComponentModel.Category("ACT!"), _
          TypeConverter(GetType(Gallanex.Common.Classes.ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal Value As String)
                _EntityName = Value
            End Set
        End Property
        ''' <summary>
        ''' Starts empty rather than Nothing, so string comparisons on an unset name do not need a
        ''' null check.
        ''' </summary>
        Private _EntityName As String = String.Empty

        <System.ComponentModel.Browsable(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property
        ''' <summary>
        ''' Stays Nothing until assigned. EntityDisplayName depends on it.
        ''' </summary>
        Private _EntityDescriptor As CustomEntityDescriptor

        <System.ComponentModel.Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
            End Set
        End Property
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

        <System.ComponentModel.Browsable(False)> _
        Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As System.Windows.Forms.BindingSource)
                _EntityBindingSource = value
            End Set
        End Property
        Private _EntityBindingSource As System.Windows.Forms.BindingSource

        <System.ComponentModel.Browsable(False)> _
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)

        ''' <summary>
        ''' Reads DisplayName straight from EntityDescriptor, so EntityDescriptor must be set before
        ''' this is read or a NullReferenceException follows.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property EntityIcon() As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As System.Drawing.Icon)
                _EntityIcon = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As System.Drawing.Bitmap)
                _EntityBitMap = value
            End Set
        End Property
#End Region


#Region "Privates"
        Private _EntityIcon As System.Drawing.Icon
        Private _EntityBitMap As System.Drawing.Bitmap
#End Region
    End Class


    ''' <exclude />
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
    Public Class ButtonMapitGallanex : Inherits ButtonGallanex

#Region " Private classes "
        ''' <summary>
        ''' Flags and strings that back the property-grid settings below. The isEnabled and
        ''' isVisible flags start True, so no marker is drawn until the security code clears one.
        ''' </summary>
        Private _ACTField As String = String.Empty
        Private _ACTBindable As Boolean = True
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As Act.Framework.Database.FieldDataType
        Private _ACTSecurity As String = String.Empty
        Private _CodeSnippet As String = String.Empty
        Private _AddressFields As String = String.Empty
        Private _HostApplication As Act.UI.ActApplication
        Private _HostFramework As Act.Framework.ActFramework

#End Region

#Region "Properties"

        ''' <summary>
        ''' The host references are passed into CompilerDynamicVB on every click, so they must be
        ''' assigned before the button is used at runtime.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
           Public Property HostFramework() As Act.Framework.ActFramework
            Get
                Return Me._HostFramework
            End Get
            Set(ByVal Value As Act.Framework.ActFramework)
                Me._HostFramework = Value
            End Set
        End Property
        Public Property HostApplication() As Act.UI.ActApplication
            Get
                Return Me._HostApplication
            End Get
            Set(ByVal Value As Act.UI.ActApplication)
                Me._HostApplication = Value
            End Set
        End Property

        ''' <summary>
        ''' Holds a field name as text and applies no lookup or validation to it.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
          System.ComponentModel.Description("Set the ACT! field "), _
          System.ComponentModel.Category("ACT!"), _
      TypeConverter(GetType(Gallanex.Common.Classes.ACTCustomTableFieldList))> Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property

        <System.ComponentModel.Category("ACT!"), _
        System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor)), _
            System.ComponentModel.Description("The users and/or teams which have privileges to this feild"), _
            System.ComponentModel.Browsable(True)> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal Value As String)
                _ACTSecurity = Value
            End Set
        End Property

        ''' <summary>
        ''' The getter returns whatever string the designer editor or the constructor stored.
        ''' Button_Click compiles and runs exactly this text.
        ''' </summary>
        <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor)), _
        System.ComponentModel.Description("Open the code editor."), _
        System.ComponentModel.Category("Custom"), _
        System.ComponentModel.Browsable(True)> Public Property ACTCodeSnippet() As String
            Get
                Return _CodeSnippet
            End Get
            Set(ByVal Value As String)
                _CodeSnippet = Value
            End Set
        End Property

        <System.ComponentModel.Description("Address fields to map."), _
        System.ComponentModel.Category("Custom"), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor))> Public Property ACTAddressFields() As String
            Get
                Return _AddressFields
            End Get
            Set(ByVal Value As String)
                _AddressFields = Value
            End Set
        End Property

        ''' <summary>
        ''' Buttons don't require bindings
        ''' </summary>
        <System.ComponentModel.Category("ACT!"), _
        System.ComponentModel.Description("Is this Bindable "), _
        System.ComponentModel.Browsable(False)> Public Overloads Property ACTBindable() As Boolean
            Get
                Return Nothing
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        ''' <summary>
        ''' Drawing issue solved, magic handle by calling setstyle() in constructor.
        ''' If we want to avoid .Net the letting us Draw the button, we need to handle the Paint event,
        ''' possible call Me.Paint event in it. (.NET only calls the paint event when the control has not
        ''' been draw yet, and only needs its forecolor and text, so all graphics done in the Paint event of
        ''' the control dissapears over time.)
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public Overloads ReadOnly Property ACTPropertyName() As Object
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' using an ACT Property so the secuirty system will enable the property and disable it.
        ''' </summary>
        ''' <value>isEnabled value</value>
        ''' <remarks>Added 11/01/10</remarks>
        <System.ComponentModel.Browsable(False)> _
         Public Overloads Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal Value As Boolean)
                _isEnabled = Value
                If Value = False Then
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()

            End Set
        End Property
        ''' <summary>
        ''' using an ACT Property so the secuirty system will eneble the property and disable it.
        ''' </summary>
        ''' <value>isVisible value</value>
        ''' <remarks>Added 11/01/10</remarks>
        <System.ComponentModel.Browsable(False)> _
         Public Overloads Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal Value As Boolean)
                _isVisible = Value
                Me.Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' using an ACT Property so the secuirty system will eneble the property and disable it.
        ''' </summary>
        ''' <value>tooltip text</value>
        ''' <remarks>Added 11/01/10</remarks>
        <System.ComponentModel.Browsable(True)> _
         Public Overloads Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal Value As String)
                _tooltip = Value
                Me.Invalidate()
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Sets the caption and size the same way as the DLL button, then assigns the default code
        ''' snippet. A value assigned afterwards, such as one restored from a form's saved layout,
        ''' replaces the default.
        ''' </summary>
        Sub New()
            MyBase.New()


            Me.UseVisualStyleBackColor = True
            Me.DialogResult = System.Windows.Forms.DialogResult.None
            Me.Text = "Map It/Drive it"
            Me.Width = 140
            Me.Height = 30 '48x48 is the normal size of the control
            If Me.DesignMode = True Then
                imgNotEnabled = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))
                imgNotVisible = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))
                imgNotEnabled.MakeTransparent(Color.Fuchsia)
                imgNotVisible.MakeTransparent(Color.Fuchsia)
                Me.SetStyle(ControlStyles.UserPaint, True)
                AddHandler Paint, AddressOf MyPaint
            End If

            ' Snippet lines are joined with vbCr. The snippet takes the start address from the
            ' first contact linked to the current record and the destination from five
            ' "Destination" fields of that record, then opens frmMapit with both addresses. It
            ' refers to SubEntityForm, HostFramework and HostApplication, which it expects the run
            ' environment to supply, and GetContacts(nothing)(0) fails when the record has no
            ' linked contact.
            ACTCodeSnippet = _
"'--------------------------------------------------" & vbCr & _
"' Get the form the user is working on" & vbCr & _
"'--------------------------------------------------" & vbCr & _
"Dim EntityForm as Gallanex.Common.Classes.frmSubEntityItemEditGallanex" & vbCr & _
"EntityForm  = directCast(SubEntityForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanex)" & vbCr & vbCr & _
"'--------------------------------------------------" & vbCr & _
"' Get the STARTING point contact" & vbCr & _
"'--------------------------------------------------" & vbCr & vbCr & _
"'--------------------------------------------------" & vbCr & _
"' My record" & vbCr & _
"'--------------------------------------------------" & vbCr & _
"'Dim StartContact as Act.Framework.Contacts.Contact = HostApplication.ActFramework.Contacts.GetMyRecord()" & vbCr & vbCr & _
"'--------------------------------------------------" & vbCr & _
"' First contact atached to the record" & vbCr & _
"'--------------------------------------------------" & vbCr & _
"Dim StartContact as Act.Framework.Contacts.Contact = EntityForm.GetEntityItem().GetContacts(nothing)(0)" & vbCr & vbCr & _
"'--------------------------------------------------" & vbCr & _
"' Get the FROM addresses from the STARTING CONTACT" & vbCr & _
"'--------------------------------------------------" & vbCr & _
"Dim fAddress As String = Contacts.GetContactFieldDescriptorByANY(HostFramework, ""Address 1"").GetValue(StartContact )" & vbCr & _
"Dim fCity As String = Contacts.GetContactFieldDescriptorByANY(HostFramework, ""TBL_CONTACT.BUSINESS_CITY"").GetValue(StartContact )" & vbCr & _
"Dim fState As String = Contacts.GetContactFieldDescriptorByANY(HostFramework, ""TBL_CONTACT.BUSINESS_STATE"").GetValue(StartContact )" & vbCr & _
"Dim fPostal As String =Contacts.GetContactFieldDescriptorByANY(HostFramework, ""TBL_CONTACT.BUSINESS_POSTALCODE"").GetValue(StartContact )" & vbCr & _
"Dim fCountry As String = Contacts.GetContactFieldDescriptorByANY(HostFramework, ""TBL_CONTACT.BUSINESS_COUNTRYNAME"").GetValue(StartContact )" & vbCr & vbCr & _
"'--------------------------------------------------" & vbCr & _
"' Get the DESTINATION addresses from the current record" & vbCr & _
"'--------------------------------------------------" & vbCr & _
"Dim dAddress As String = CustomSubEntity.GetFieldDescriptorByANY(""Destination Address"", EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem())" & vbCr & _
"Dim dCity As String = CustomSubEntity.GetFieldDescriptorByANY(""Destination City"", EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem())" & vbCr & _
"Dim dState As String = CustomSubEntity.GetFieldDescriptorByANY(""Destination State"", EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem())" & vbCr & _
"Dim dPostal As String = CustomSubEntity.GetFieldDescriptorByANY(""Destination Postal"", EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem())" & vbCr & _
"Dim dCountry As String = CustomSubEntity.GetFieldDescriptorByANY(""Destination Country"", EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem())" & vbCr & vbCr & _
"'--------------------------------------------------" & vbCr & _
"' Send the information to Google Maps" & vbCr & _
"'--------------------------------------------------" & vbCr & _
"Dim MapIt As New Gallanex.Common.Views.frmMapit(fAddress , fCity , fState , fPostal , fCountry , dAddress , dCity , dState , dPostal , dCountry )" & vbCr & _
"MapIt.Show()" & vbCr
        End Sub

        ''' <summary>
        ''' Declared with Dim at class level, which makes them Private fields. They are filled only
        ''' by the constructor's DesignMode branch, and MyPaint draws from them.
        ''' </summary>
        Dim imgNotEnabled As Bitmap = Nothing
        Dim imgNotVisible As Bitmap = Nothing
        ''' <summary>
        ''' Draw the little marker icons to indicate if the field is isvisible or isenabled
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks>Added 12/21/08</remarks>
        Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
            '| 12/14/08: if the property is disabled at runtime we mark it with a little red flag
            If Me.isEnabled = False Then
                e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
            End If
            If Me.isVisible = False Then
                e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
            End If
        End Sub

        ''' <summary>
        ''' Runs on each TextChanged, including the one raised when the constructor sets the
        ''' caption.
        ''' </summary>
        Private Sub Me_Changed() Handles Me.TextChanged
            Try
                ''|--- These method are called after the properties are changed on the control
                ''|--- by the user, we can make new assiginments as necessary
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' When the button is clicked then run the code = textbox setting.
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks>Added 06/10/09</remarks>
        Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyClass.Click
            If Not Me.DesignMode Then
                Try
                    Dim x As New Gallanex.Common.Utilities.CompilerDynamicVB(HostApplication, HostFramework, Me.FindForm)
                    ' ToString on the snippet requires it to be non-Nothing. The constructor
                    ' default ensures that unless a later assignment sets Nothing, and any
                    ' exception from compiling or running the snippet is logged below.
                    x.Run(ACTCodeSnippet.ToString, False, True, Me.FindForm)
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "RunCode")
                End Try
            End If
        End Sub

#Region "IACTEntity Members"

        ''' <summary>
        ''' Same entity property set as on ButtonDynamicDLLGallanex. The values are stored for the
        ''' hosting form and are not used by this button's click.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
          System.ComponentModel.Category("ACT!"), _
          TypeConverter(GetType(Gallanex.Common.Classes.ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal Value As String)
                _EntityName = Value
            End Set
        End Property
        Private _EntityName As String = String.Empty

        <System.ComponentModel.Browsable(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property
        Private _EntityDescriptor As CustomEntityDescriptor

        <System.ComponentModel.Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
            End Set
        End Property
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

        <System.ComponentModel.Browsable(False)> _
        Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As System.Windows.Forms.BindingSource)
                _EntityBindingSource = value
            End Set
        End Property
        Private _EntityBindingSource As System.Windows.Forms.BindingSource

        <System.ComponentModel.Browsable(False)> _
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)

        ''' <summary>
        ''' EntityDescriptor must be assigned before this is read, since DisplayName is read from it
        ''' without a check.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property EntityIcon() As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As System.Drawing.Icon)
                _EntityIcon = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As System.Drawing.Bitmap)
                _EntityBitMap = value
            End Set
        End Property
#End Region


#Region "Privates"
        Private _EntityIcon As System.Drawing.Icon
        Private _EntityBitMap As System.Drawing.Bitmap
#End Region
    End Class

End Namespace

''' <exclude/>
Class ButtonNoteGallanex
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Chains to the parameterless constructor and then registers with the container, so the
    ''' container's Dispose also disposes this component.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)

        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    ''' <summary>
    ''' Builds the private components container through InitializeComponent, which Dispose later
    ''' releases.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        Me.InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Child components are released only when disposing is True, that is, on an explicit
        ' Dispose. The Finally block still runs the base Dispose if that release throws.
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub
End Class
