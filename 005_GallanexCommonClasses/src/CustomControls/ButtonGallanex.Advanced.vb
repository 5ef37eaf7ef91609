' Declares two designer controls for entity edit forms. ButtonMapitGallanex compiles and runs the
' code stored in ACTCodeSnippet when clicked. A preference read on each click decides whether that
' code is compiled as C# or VB, and the code receives the hosting form and the current item of
' EntityBindingSource. The hosting form must set HostFramework, HostApplication and
' EntityBindingSource before any click, plus EntityManager for C#, because the click reads them
' directly. The constructor seeds the snippet with a VB example that reads two addresses and opens
' a map form. ColorButtonGallanex wraps a Janus color button, copies the picked colour into _Color
' on click, and exposes it as an ARGB integer through ValueColor, the property that
' ACTPropertyName names.
Option Explicit On
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports Act.UI
Namespace CustomControls

    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Button))>
    Public Class ButtonMapitGallanex
        Inherits ButtonGallanex

#Region "Properties"

#Region "ACT"
        ''' <summary>
        ''' Field name chosen from the list that ACTCustomTableFieldList supplies in the property
        ''' grid. This class only stores it.
        ''' </summary>
        Private _ACTField As String = String.Empty
        Private _ACTBindable As Boolean = True

        <Browsable(True),
        Category("ACT!"),
        Description("Set the ACT! field "),
       TypeConverterAttribute(GetType(ACTCustomTableFieldList))>
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get

            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        ''' <summary>
        ''' Edited through myFormPropertyEditor. The string is stored as the editor returns it and
        ''' is not read anywhere in this class.
        ''' </summary>
        <Browsable(True),
            Category("ACT!"),
            Description("The users and/or teams which have privileges to this feild"),
                Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))>
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get

            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        ''' <summary>
        ''' Source text that Button_Click hands to the selected compiler. The constructor fills it
        ''' with a VB example, so a new button already has runnable text. The text must match the
        ''' language chosen in preferences, because the same string goes to whichever compiler is
        ''' picked.
        ''' </summary>
        <Browsable(True),
            Category("Custom"),
             Description("Open the code editor."),
              Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))>
        Public Property ACTCodeSnippet() As String
            Get
                Return _CodeSnippet
            End Get
            Set(ByVal value As String)
                _CodeSnippet = value
            End Set
        End Property

        <Browsable(False),
        Description("Is this Bindable ")>
        Public Property ACTBindable() As Boolean
            Get
                Return False
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        ''' <summary>
        ''' Names 'Text' as the control property that holds this control's value.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "Text"
            End Get
        End Property



#End Region

        Private _CodeSnippet As String = String.Empty

        Private _AddressFields As String = String.Empty


        ''' <summary>
        ''' Both host references must be set before a click. HostFramework supplies the workgroup
        ''' path and current database for the preference lookup. Both references are passed to the
        ''' compilers, and HostApplication owns the load-error dialog.
        ''' </summary>
        Private _HostApplication As Act.UI.ActApplication
        <Browsable(False)>
        Public Property HostFramework() As Act.Framework.ActFramework

        Private imgNotEnabled As System.Drawing.Bitmap = Nothing
        Private imgNotVisible As System.Drawing.Bitmap = Nothing


        Property HostApplication() As ActApplication
            Get
                Return _HostApplication
            End Get
            Set(ByVal value As ActApplication)
                _HostApplication = value
            End Set
        End Property

        ''' <summary>
        ''' Changes only the back colour and repaints; Control.Enabled is left untouched. False
        ''' copies the parent's back colour and true sets white. The setter reads Me.Parent, so the
        ''' control must already be placed in a container when this is set.
        ''' </summary>
        <Browsable(False)>
        Public Property isEnabled() As Boolean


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
        ''' Stores the flag and repaints. Control.Visible is left unchanged.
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

        Private _isVisible As Boolean = True
        Private _isEnabled As Boolean = True
        Private _tooltip As String = String.Empty


        Private _ACTisRemovable As Boolean = True


        Private _ACTFieldType As Act.Framework.Database.FieldDataType
        Private _ACTSecurity As String = String.Empty

#Region "Properties - RUN DESIGNER WIZARD"
        ''' <summary>
        ''' Defaults to True. It is paired with the fixed editor name returned by
        ''' RunDesignerWizardName.
        ''' </summary>
        Public Property RunDesignerWizard() As Boolean
            Get
                Return _RunDesignerWizard
            End Get
            Set(ByVal value As Boolean)
                _RunDesignerWizard = value
            End Set
        End Property
        Private _RunDesignerWizard As Boolean = True
        Public ReadOnly Property RunDesignerWizardName() As String
            Get
                Return "EditorSelectAddressFields"
            End Get
        End Property
#End Region
#End Region

#Region "New"
        ''' <summary>
        ''' DialogResult None keeps a click from closing a modal parent form. Size and text are the
        ''' designer defaults for a newly dropped button.
        ''' </summary>
        Sub New()
            MyBase.New()
            Me.UseVisualStyleBackColor = True
            Me.DialogResult = System.Windows.Forms.DialogResult.None
            Me.Text = "Map It/Drive it"
            Me.Width = 140
            Me.Height = 30

            ' The example snippet is VB with lines joined by vbCr. It uses names it never
            ' declares, such as SubEntityForm, HostFramework, Contacts and CustomSubEntity, so
            ' these must exist in the context the compiler runs it in. The start point is the
            ' first contact attached to the current item, so an item with no contacts makes the
            ' indexing fail. The destination comes from fields named 'Destination Address',
            ' 'Destination City' and so on, which the entity must have. Both address sets are
            ' passed to frmMapit.
            ACTCodeSnippet = "'--------------------------------------------------" & vbCr &
"' Get the form the user is working on" & vbCr &
"'--------------------------------------------------" & vbCr &
"Dim EntityForm as Gallanex.Common.Classes.frmSubEntityItemEditGallanex" & vbCr &
"EntityForm  = directCast(SubEntityForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanex)" & vbCr &
"" & vbCr &
"'--------------------------------------------------" & vbCr &
"' Get the STARTING point contact" & vbCr &
"'--------------------------------------------------" & vbCr &
"" & vbCr &
"'--------------------------------------------------" & vbCr &
"' My record" & vbCr &
"'--------------------------------------------------" & vbCr &
"'Dim StartContact as Act.Framework.Contacts.Contact = HostApplication.ActFramework.Contacts.GetMyRecord()" & vbCr &
"" & vbCr &
"'--------------------------------------------------" & vbCr &
"' First contact atached to the record" & vbCr &
"'--------------------------------------------------" & vbCr &
"Dim StartContact as Act.Framework.Contacts.Contact = EntityForm.GetEntityItem().GetContacts(nothing)(0)" & vbCr &
"" & vbCr &
"'--------------------------------------------------" & vbCr &
"' Get the FROM addresses from the STARTING CONTACT" & vbCr &
"'--------------------------------------------------" & vbCr &
"Dim fAddress As String = Contacts.GetContactFieldDescriptorByANY(""TBL_CONTACT.BUSINESS_LINE1"", HostFramework).GetValue(StartContact )" & vbCr &
"Dim fCity As String = Contacts.GetContactFieldDescriptorByANY(""TBL_CONTACT.BUSINESS_CITY"", HostFramework).GetValue(StartContact )" & vbCr &
"Dim fState As String = Contacts.GetContactFieldDescriptorByANY(""TBL_CONTACT.BUSINESS_STATE"", HostFramework).GetValue(StartContact )" & vbCr &
"Dim fPostal As String = Contacts.GetContactFieldDescriptorByANY(""TBL_CONTACT.BUSINESS_POSTALCODE"", HostFramework).GetValue(StartContact )" & vbCr &
"Dim fCountry As String = Contacts.GetContactFieldDescriptorByANY(""TBL_CONTACT.BUSINESS_COUNTRYNAME"", HostFramework).GetValue(StartContact )" & vbCr &
"" & vbCr &
"'--------------------------------------------------" & vbCr &
"' Get the DESTINATION addresses from the current record" & vbCr &
"'--------------------------------------------------" & vbCr &
"Dim dAddress As String = CustomSubEntity.GetFieldDescriptorByANYString(""Destination Address"", EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem())" & vbCr &
"Dim dCity As String = CustomSubEntity.GetFieldDescriptorByANYString(""Destination City"", EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem())" & vbCr &
"Dim dState As String = CustomSubEntity.GetFieldDescriptorByANYString(""Destination State"", EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem())" & vbCr &
"Dim dPostal As String = CustomSubEntity.GetFieldDescriptorByANYString(""Destination Postal"", EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem())" & vbCr &
"Dim dCountry As String = CustomSubEntity.GetFieldDescriptorByANYString(""Destination Country"", EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem())" & vbCr &
"" & vbCr &
"'--------------------------------------------------" & vbCr &
"' Send the information to Google Maps" & vbCr &
"'--------------------------------------------------" & vbCr &
"Dim MapIt As New Gallanex.Common.Views.frmMapit(fAddress , fCity , fState , fPostal , fCountry , dAddress , dCity , dState , dPostal , dCountry )" & vbCr &
"MapIt.Show()" & vbCr &
""

        End Sub
#End Region

#Region "Extras"

        Private Sub Me_Changed() Handles Me.TextChanged

            Try


            Catch ex As Exception
                Throw ex
            Finally

            End Try
        End Sub

        ''' <summary>
        ''' Runs only outside the designer. The preferences are opened on every click from a folder
        ''' under My Documents plus the workgroup path and current database. The language can
        ''' therefore change between clicks without rebuilding the form.
        ''' </summary>
        Private Sub Button_Click(sender As Object, e As EventArgs) Handles Me.Click
            If Me.DesignMode = False Then

                Try


                    Dim Prefs As New Preferences_Impact(System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                    ' Only the exact value 'C#' selects the C# compiler. Any other value,
                    ' including a missing one, falls through to VB. The C# branch skips an empty
                    ' snippet, while the VB branch always compiles.
                    If Prefs.GetValue("MathFormula.Language") = "C#" Then
                        If ACTCodeSnippet.ToString <> "" Then
                            ' The C# compiler is constructed with Nothing for the form and
                            ' receives the form, the current item and EntityManager through
                            ' CompileAndRunCode.
                            Dim Runtime As New Gallanex.Common.Utilities.CompilerDynamicCSharp(HostApplication, HostFramework, Nothing)

                            ' EntityBindingSource.Current is the record the snippet works on. If
                            ' EntityBindingSource is not set, this line throws and control passes
                            ' to the catch below.
                            Runtime.CompileAndRunCode("C#", ACTCodeSnippet.ToString, Me.FindForm, EntityBindingSource.Current, EntityManager)
                        End If
                    Else
                        ' The VB compiler receives the form both at construction and in the call.
                        ' EntityManager is not passed on this branch.
                        Dim Runtime As New Gallanex.Common.Utilities.CompilerDynamicVB(HostApplication, HostFramework, Me.FindForm)

                        Runtime.CompileAndRunCode("VB", ACTCodeSnippet.ToString, Me.FindForm, EntityBindingSource.Current)
                    End If

                Catch ax As System.Exception
                    ' Load failures are recognised by their message prefix and get the detailed
                    ' error dialog. Every other failure gets a message box, with the inner
                    ' exception's message shown first when the exception wraps another one.
                    If ax.Message.StartsWith("Could not load file or assembly") Or
                    ax.Message.StartsWith("Could not find file") Then
                        Dim Error1 As New Gallanex.Common.Utilities.frmErrorVB(ax, "uibtnTest_Click") With {.TopMost = True}
                        ' The dialog is modal and owned by the host window. It is disposed right
                        ' after closing, because a form shown with ShowDialog is not disposed when
                        ' it closes.
                        Error1.ShowDialog(HostApplication)
                        Error1.Dispose()
                    Else

                        If ax.InnerException IsNot Nothing Then
                            MessageBox.Show(ax.InnerException.Message & vbCr & vbCr & ax.Message, "Test", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        Else
                            MessageBox.Show(ax.Message, "RunCode", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If

                    End If
                End Try
            End If

        End Sub
#End Region

#Region "Entity"
        ''' <summary>
        ''' The entity references below are set by the hosting form. Of these, Button_Click reads
        ''' only EntityManager and EntityBindingSource.
        ''' </summary>
        Private _EntityName As String = String.Empty

        <Browsable(True),
         Category("ACT!"),
         TypeConverterAttribute(GetType(ACTTableTypeConverterWithEntity))>
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property

        Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor

        <Browsable(True)>
        Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(value As Act.Framework.CustomEntities.CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        <Browsable(False)>
        Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
            End Set
        End Property

        Private _EntityBindingSource As BindingSource
        <Browsable(False)>
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(value As BindingSource)
                _EntityBindingSource = value
            End Set
        End Property

        Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        <Browsable(False)>
        Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        ''' <summary>
        ''' Reads through EntityDescriptor, so that property must be set before this one is read.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName() As String
            Get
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
#End Region

    End Class

    ''' <summary>
    ''' Wraps the Janus color button. The picker's selection is copied into _Color on click, and
    ''' ValueColor exposes it as an integer.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(Janus.Windows.EditControls.UIColorButton))>
    Public Class ColorButtonGallanex
        Inherits Janus.Windows.EditControls.UIColorButton


#Region "CONSTRUCTORS"

        ''' <summary>
        ''' Attaches the click handler that copies the picked colour into _Color.
        ''' </summary>
        <Category("Data")>
        <Editor("System.Windows.Forms.Design.DataMemberListEditor," &
                "System.Design",
        GetType(System.Drawing.Design.UITypeEditor))>
        Public Sub New()
            MyBase.New()
            If Me.DesignMode = False Then
                AddHandler Me.Click, AddressOf ColorButtonGallanex_ButtonClick
            End If
        End Sub
#End Region

#Region "ACT!"

        ''' <summary>
        ''' Holds the control's value and is converted by ValueColor. Until a colour is copied in,
        ''' it is Color.Empty, whose ARGB value is 0.
        ''' </summary>
        Private _Color As System.Drawing.Color

        <Browsable(True),
            Category("ACT!"),
            Description("The users and/or teams which have privileges to this feild"),
                Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))>
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get

            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property
        Private _ACTSecurity As String = String.Empty

        Private _ACTField As String = String.Empty
        Private _ACTBindable As Boolean = True

        Private _ACTFieldType As Act.Framework.Database.FieldDataType

        ''' <summary>
        ''' Reports a fixed FieldDataType cast from 7, whatever is stored in _ACTFieldType.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                Return CType(7, Act.Framework.Database.FieldDataType)
            End Get

        End Property

        <Category("ACT!"),
        DefaultValue(True),
        Browsable(False),
        Description("Can the end-user remove this control from the form."),
         TypeConverter(GetType(DesignerTypeConverter))>
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property
        Private _ACTisRemovable As Boolean = True

        <Browsable(True),
        Category("ACT!"),
        Description("Set the ACT! field "),
       TypeConverter(GetType(ACTCustomTableFieldList))>
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get

            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property


        ''' <summary>
        ''' Defaults to True and is not shown in the property grid.
        ''' </summary>
        <Browsable(False),
        Description("Is this Bindable ")>
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        ''' <summary>
        ''' Names 'ValueColor' as the bound property, so binding carries the integer ARGB form
        ''' rather than a Color.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "ValueColor"
            End Get

        End Property

        ''' <summary>
        ''' Converts to and from ARGB. For example, opaque red gives ToArgb = &amp;HFFFF0000, which
        ''' is -65536 as an Integer, and FromArgb(-65536) gives red again. Setting this changes only
        ''' _Color and not the picker, so the next click overwrites it with the picker's selection.
        ''' </summary>
        <Browsable(False)>
        Public Property ValueColor() As Integer
            Get
                Return _Color.ToArgb
            End Get
            Set(value As Integer)
                _Color = System.Drawing.Color.FromArgb(value)
            End Set
        End Property

        ''' <summary>
        ''' Changes only the back colour and repaints; Control.Enabled is left untouched. False
        ''' copies the parent's back colour and true sets white, so the control must be placed in a
        ''' container first.
        ''' </summary>
        <Browsable(False)>
        Public Property isEnabled() As Boolean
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
        ''' Stores the flag and repaints. Control.Visible is left unchanged.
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

        <Browsable(True), Category("Custom")>
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

        Private _isVisible As Boolean = True
        Private _isEnabled As Boolean = True
        Private _tooltip As String = String.Empty
#End Region

#Region "Events"

        ''' <summary>
        ''' Copies the picker's current selection on every click. Errors are logged under this
        ''' handler's name and not rethrown, so a click never surfaces an exception.
        ''' </summary>
        Private Sub ColorButtonGallanex_ButtonClick(sender As Object, e As EventArgs)
            Try


                _Color = Me.ColorPicker.SelectedColor
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "ColorButtonGallanex_ButtonClick")
            End Try

        End Sub


        Private Sub Me_Changed() Handles MyBase.SelectedColorChanged
            Try

            Catch ex As Exception
                Throw ex
            Finally
            End Try
        End Sub
#End Region

    End Class
End Namespace
