' Runs a VB script stored on the button when it is clicked at run time. The constructor seeds
' ACTCodeSnippet with a default script. The script takes a start address from the first contact
' attached to the current sub-entity item and a destination address from that item's "Destination
' ..." fields, then opens frmMapit with both. Button_Click builds a CompilerDynamicVB from
' HostApplication, HostFramework and the containing form, then passes it the script, the form and
' EntityBindingSource.Current. EntityBindingSource must be assigned before a click, and any
' exception from that path is written to LogError under "RunCode" instead of being shown.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.CustomControls
Imports System.Windows.Forms
Imports Act.Framework.CustomEntities
Imports System.Xml.Serialization

Namespace CustomControls
    ''' <summary>
    ''' The toolbox shows the standard Button image for this control.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
    Public Class ButtonMapitGallanex

        Inherits ButtonGallanex

#Region "Properties"

        ''' <summary>
        ''' Only HostFramework is hidden from the property grid; HostApplication carries no
        ''' attribute and stays browsable. Both are handed to CompilerDynamicVB on every click.
        ''' </summary>
        <Browsable(False)> _
        Public Property HostFramework As Act.Framework.ActFramework
        Public Property HostApplication As ActApplication

#Region "ACT! Properties"

        ''' <summary>
        ''' Holds the field name picked in the designer through the ACTCustomTableFieldList
        ''' converter.
        ''' </summary>
        Private _ACTField As String = String.Empty
        <Category("ACT!")> _
         <TypeConverter(GetType(ACTCustomTableFieldList))> _
        <Browsable(True)> _
        <Description("Set the ACT! field ")> _
       Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property

        ''' <summary>
        ''' An auto-property defaulting to an empty string and edited in the designer through
        ''' myFormPropertyEditor.
        ''' </summary>
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        Description("The users and/or teams which have privileges to this feild"), _
        Browsable(True), _
        Category("ACT!")> _
       Public Property ACTSecurity() As String = String.Empty

        ''' <summary>
        ''' Holds the script that Button_Click compiles and runs. The constructor replaces this
        ''' empty default with the map script, and a value the designer serializes is assigned after
        ''' construction, so it wins.
        ''' </summary>
        Private _CodeSnippet As String = String.Empty
        <Category("Custom")> _
        <Browsable(True)> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    Description("Open the code editor.")> _
        Public Property ACTCodeSnippet As String
            Get
                Return _CodeSnippet
            End Get
            Set(ByVal Value As String)
                _CodeSnippet = Value
            End Set
        End Property

        Private _AddressFields As String = String.Empty
        <Description("Address fields to map."), _
        Category("Custom"), _
        Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        Browsable(True)> _
        Public Property ACTAddressFields As String
            Get
                Return _AddressFields
            End Get
            Set(ByVal Value As String)
                _AddressFields = Value
            End Set
        End Property

        Private _ACTBindable As Boolean = True
        <Browsable(False), _
    Description("Is this Bindable ")> _
    Public Property ACTBindable() As Boolean
            Get
                Return False
            End Get
            Set(ByVal Value As Boolean)
                _ACTBindable = Value
            End Set
        End Property


        ''' <summary>
        ''' Returns the constant string "Text", typed as Object.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' Kept apart from Control.Enabled. Setting it changes only the back color and repaints, so
        ''' the button still raises Click while "disabled".
        ''' </summary>
        Private _isEnabled As Boolean = True
        <Browsable(False)> _
            Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal Value As Boolean)
                _isEnabled = Value
                ' When disabled, the button takes the parent's back color, or the inherited default
                ' when it is not yet on a parent.
                If Value = False Then
                    If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
                Else
                    ' Enabled state always paints on white, whatever the parent uses.
                    Me.BackColor = Color.White
                End If
                ' Forces a repaint so the new back color shows at once.
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Stores the flag and repaints; Control.Visible is not touched, so the button stays shown.
        ''' </summary>
        Private _isVisible As Boolean = True
        <Browsable(False)> _
    Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal Value As Boolean)
                _isVisible = Value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Stores the text and repaints; no ToolTip component is attached anywhere in this class.
        ''' </summary>
        Private _tooltip As String = String.Empty
        <Browsable(True)> _
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal Value As String)
                _tooltip = Value
                Invalidate()
            End Set
        End Property


        Private _ACTisRemovable As Boolean = True

        Private _ACTFieldType As Act.Framework.Database.FieldDataType

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing


#End Region

#End Region

        ' -------------------------------------------------------
        ' Constructor
        ' -------------------------------------------------------
        Public Sub New()
            ' The base constructor runs first, so the defaults below override whatever
            ' ButtonGallanex sets.
            MyBase.New()

            Me.UseVisualStyleBackColor = True
            ' A DialogResult of None keeps a click from closing a modal host form, so only the
            ' script decides what happens.
            Me.DialogResult = System.Windows.Forms.DialogResult.None
            Me.Text = "Map It/Drive it"
            Me.Width = 140
            Me.Height = 30

            ' Lines are joined with vbCr only. The script uses SubEntityForm, HostFramework,
            ' Contacts and CustomSubEntity without declaring them, so it depends on the context it
            ' is compiled in. It casts the form to frmSubEntityItemEditGallanex and takes
            ' GetContacts(nothing)(0) as the start contact, so it fails when the form is another
            ' type or the item has no contacts. The "My record" start is left commented out inside
            ' the script, as an alternative a user can switch to.
            Me.ACTCodeSnippet = "'--------------------------------------------------" & vbCr & _
                                ("' Get the form the user is working on" & vbCr) & _
                                "'--------------------------------------------------" & vbCr & _
                               ("Dim EntityForm as Gallanex.Common.Classes.frmSubEntityItemEditGallanex") & vbCr & _
                               ("EntityForm  = directCast(SubEntityForm, Gallanex.Common.Classes.frmSubEntityItemEditGallanex)") & vbCr & vbCr & _
                                ("'--------------------------------------------------") & vbCr & _
                                ("' Get the STARTING point contact") & vbCr & _
                                ("'--------------------------------------------------") & vbCr & vbCr & _
                                ("'--------------------------------------------------") & vbCr & _
                                ("' My record") & vbCr & _
                                ("'--------------------------------------------------") & vbCr & _
                                ("'Dim StartContact as Act.Framework.Contacts.Contact = HostApplication.ActFramework.Contacts.GetMyRecord()") & vbCr & vbCr & _
                                ("'--------------------------------------------------") & vbCr & _
                                ("' First contact atached to the record") & vbCr & _
                                ("'--------------------------------------------------") & vbCr & _
                                ("Dim StartContact as Act.Framework.Contacts.Contact = EntityForm.GetEntityItem().GetContacts(nothing)(0)") & vbCr & vbCr & _
                                ("'--------------------------------------------------") & vbCr & _
                                ("' Get the FROM addresses from the STARTING CONTACT") & vbCr & _
                                ("'--------------------------------------------------") & vbCr & _
                                ("Dim fAddress As String = Contacts.GetContactFieldDescriptorByANY(""Address 1"", HostFramework).GetValue(StartContact )") & vbCr & _
                                ("Dim fCity As String = Contacts.GetContactFieldDescriptorByANY(""TBL_CONTACT.BUSINESS_CITY"", HostFramework).GetValue(StartContact )") & vbCr & _
                                ("Dim fState As String = Contacts.GetContactFieldDescriptorByANY(""TBL_CONTACT.BUSINESS_STATE"", HostFramework).GetValue(StartContact )") & vbCr & _
                                ("Dim fPostal As String = Contacts.GetContactFieldDescriptorByANY(""TBL_CONTACT.BUSINESS_POSTALCODE"", HostFramework).GetValue(StartContact )") & vbCr & _
                                ("Dim fCountry As String = Contacts.GetContactFieldDescriptorByANY(""TBL_CONTACT.BUSINESS_COUNTRYNAME"", HostFramework).GetValue(StartContact )") & vbCr & vbCr & _
                                ("'--------------------------------------------------") & vbCr & _
                                ("' Get the DESTINATION addresses from the current record") & vbCr & _
                                ("'--------------------------------------------------") & vbCr & _
                                ("Dim dAddress As String = CustomSubEntity.GetFieldDescriptorByANYString(""Destination Address"", EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem())") & vbCr & _
                                ("Dim dCity As String = CustomSubEntity.GetFieldDescriptorByANYString(""Destination City"", EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem())") & vbCr & _
                                ("Dim dState As String = CustomSubEntity.GetFieldDescriptorByANYString(""Destination State"", EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem())") & vbCr & _
                                ("Dim dPostal As String = CustomSubEntity.GetFieldDescriptorByANYString(""Destination Postal"", EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem())") & vbCr & _
                                ("Dim dCountry As String = CustomSubEntity.GetFieldDescriptorByANYString(""Destination Country"", EntityForm.GetEntityManager()).GetValue(EntityForm.GetEntityItem())") & vbCr & vbCr & _
                                ("'--------------------------------------------------") & vbCr & _
                                ("' Send the information to Google Maps") & vbCr & _
                                ("'--------------------------------------------------") & vbCr & _
                                ("Dim MapIt As New Gallanex.Common.Views.frmMapit(fAddress , fCity , fState , fPostal , fCountry , dAddress , dCity , dState , dPostal , dCountry )") & vbCr & _
                                ("MapIt.Show()") & vbCr

        End Sub

        Private Sub Me_Changed() Handles MyBase.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Each click compiles the current ACTCodeSnippet again, so edits made in the designer's
        ''' code editor take effect without other changes.
        ''' </summary>
        Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Click

            ' In the form designer a click does nothing, so the script never runs at design time.
            If DesignMode = False Then
                Try

                    ' A new compiler is built per click and bound to this button's host objects
                    ' and the form it sits on at that moment.
                    Dim compiler As Gallanex.Common.Utilities.CompilerDynamicVB = _
                        New Gallanex.Common.Utilities.CompilerDynamicVB( _
                                        Me.HostApplication, Me.HostFramework, Me.FindForm())
                    ' Current is the item the binding source is positioned on, or Nothing when its
                    ' list is empty. If EntityBindingSource itself is Nothing, this line throws
                    ' and the catch below logs it.
                    compiler.CompileAndRunCode("VB", Me.ACTCodeSnippet.ToString, Me.FindForm, Me.EntityBindingSource.Current)

                Catch ex As Exception
                    ' Failures go only to the log, so the user sees no message when the script
                    ' fails.
                    Gallanex.Common.Utilities.LogError.Write(ex, "RunCode")
                End Try
            End If
        End Sub

#Region "Sub Entity Properties"
        ''' <summary>
        ''' Holds the entity name chosen in the designer through ACTTableTypeConverterWithEntity.
        ''' </summary>
        Private _EntityName As String = String.Empty
        <Category("ACT!")> _
        <Browsable(True)> _
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal Value As String)
                _EntityName = Value
            End Set
        End Property

        ''' <summary>
        ''' Left browsable, unlike the other entity members; EntityDisplayName reads its
        ''' DisplayName.
        ''' </summary>
        <Browsable(True)> _
        Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor

        <Browsable(False)> _
        Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)

        ''' <summary>
        ''' The click handler reads Current from this to give the script the record being edited.
        ''' </summary>
        <Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource

        <Browsable(False)> _
        Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Reads through EntityDescriptor, so that descriptor must be assigned before this
                ' property is read.
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        <Browsable(False)> _
        Public Property EntityIcon() As System.Drawing.Icon

        <Browsable(False)> _
        Public Property EntityBitMap() As System.Drawing.Bitmap
#End Region


    End Class
End Namespace
