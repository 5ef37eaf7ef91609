' A web text box bound to one field of a custom sub-entity record, which fills that field either
' with the next value in sequence or with a random key. Assigning a non-null EntityManager runs
' RefreshUI, which resolves the field descriptor from ACTField, applies attributes and calls
' SetVisibleControls; after that, each CurrentItemChanged event of EntityBindingSource reruns
' RefreshUI through EntityChanged. SetVisibleControls calls GenerateIncrementalText only when both
' the box and the stored field are empty and ACTGenerateOnNew is true; otherwise generation waits
' for the button, which asks first. ACTField and EntityBindingSource are read during the first
' refresh, so they are expected to be set before EntityManager.
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes.CustomControls
Imports System.ComponentModel

Namespace CustomControlsWeb

''' <summary>
''' Derives from the ASP.NET TextBox but borrows the Windows Forms TextBox image for the designer
''' toolbox; layout and font are exposed as strings written into the inline Style collection.
''' </summary>
<Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
Public Class TextBoxIncrementalGallanex

    Inherits System.Web.UI.WebControls.TextBox


    ''' <summary>
    ''' The first member is set to 1, so 0 is not a member; the Value getter returns Nothing for any
    ''' value that matches no member.
    ''' </summary>
    Public Enum ValueTypes
        _Byte = 1
        _Decimal
        _Double
        _Int16
        _Int32
        _Int64
        _SByte
        _Single
        _UInt16
        _UInt32
        _UInt64
    End Enum

#Region "Properties: ACT"


    ''' <summary>
    ''' Hidden from the property grid; Overloads hides the inherited members of the same name and
    ''' works on inline CSS rather than on the Width and Height properties.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property Size() As String
        Get
            ' The getter returns width first, the order the setter reads.
            Return Me.Style("Width") & ", " & Me.Style("Height")
        End Get
        Set(ByVal Value As String)
            ' Input is "width, height". "120, 20" or "120px, 20px" gives Width 120px and Height
            ' 20px. Without a comma, IndexOf is -1 and Substring(0, -1) throws
            ' ArgumentOutOfRangeException. Only the height part is trimmed.
            Me.Style("Height") = Value.Substring(Value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
            ' Removing "px" before appending it keeps "120px" from becoming "120pxpx".
            Me.Style("Width") = Value.Substring(0, Value.IndexOf(",")).Replace("px", "") & "px"
        End Set
    End Property

    ''' <summary>
    ''' Parses "left, top" the same way Size parses "width, height", and the getter returns left
    ''' first to match.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property Location() As String
        Get
            Return Me.Style("Left") & ", " & Me.Style("Top")
        End Get
        Set(ByVal Value As String)
            ' "10, 5" gives Top 5px and Left 10px. With no comma, Top receives the whole string
            ' plus "px" before the next line throws, so Top has already changed when the exception
            ' leaves the setter.
            Me.Style("Top") = Value.Substring(Value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
            Me.Style("Left") = Value.Substring(0, Value.IndexOf(",")).Replace("px", "") & "px"
        End Set
    End Property

    ''' <summary>
    ''' The getter returns exactly the string last assigned, kept in ViewState so it survives
    ''' postbacks, not a value rebuilt from the style.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property Font() As String
        Get
            Return CStr(ViewState("Font"))
        End Get
        Set(ByVal value As String)
            '"Verdana, 10pt, bold, Italic, style=&quot;/&quot"
            Dim newFont As Drawing.Font
            Dim typeConverter As System.ComponentModel.TypeConverter
            typeConverter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(Drawing.Font))
            ' The Font type converter parses with the current UI culture; a string it cannot read
            ' throws here, before ViewState or any style entry has changed.
            newFont = DirectCast(typeConverter.ConvertFromString(Nothing, Globalization.CultureInfo.CurrentUICulture, value), Drawing.Font)
            ViewState("Font") = value
            Me.Style("font-family") = newFont.Name
            ' Invariant culture keeps the decimal point a dot in CSS whatever the server culture,
            ' so 10.5 becomes "10.5pt".
            Me.Style("font-size") = newFont.Size.ToString(Globalization.CultureInfo.InvariantCulture) & "pt"
            ' A false flag removes any earlier weight, style or decoration.
            If newFont.Bold = True Then Me.Style("font-weight") = "700" Else Me.Style.Remove("font-weight")
            If newFont.Italic = True Then Me.Style("font-style") = "italic" Else Me.Style.Remove("font-style")
            If newFont.Underline = True Then Me.Style("text-decoration") = "underline" Else Me.Style.Remove("text-decoration")
            ' If a font is both underlined and struck out, both are kept.
            If newFont.Strikeout = True Then Me.Style("text-decoration") = If(newFont.Underline, "underline line-through", "line-through")
            ' Only the name, size and flags are copied into the style, so the GDI+ font is not
            ' needed after this point and is disposed.
            newFont.Dispose()
        End Set
    End Property

    ''' <summary>
    ''' Always returns the constant "Text", the name of the inherited property that holds the
    ''' control's content.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As String
        Get
            Return "Text"
        End Get
    End Property

    Public Property Value() As Object
        Get

            ' Empty text gives Nothing, while unparsable text gives DBNull.Value or Nothing
            ' depending on the branch below.
            If Not Me.Text = String.Empty Then

                Try
                    ' Byte through Int64 check with TryParse and return DBNull.Value on failure:
                    ' _Int16 with "40000" gives DBNull. SByte through UInt64 convert directly, so
                    ' bad text throws and the Catch returns Nothing: _UInt16 with "70000" gives
                    ' Nothing.
                    Select Case ValueType
                        Case Is = ValueTypes._Byte
                            If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                            Dim result As Byte = 0
                            If Byte.TryParse(Me.Text, result) Then
                                Return Convert.ToByte(Me.Text)
                            End If
                            Return DBNull.Value
                        Case Is = ValueTypes._Decimal
                            If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                            Dim result As Decimal = 0
                            If Decimal.TryParse(Me.Text, result) Then
                                Return Convert.ToDecimal(Me.Text)
                            End If
                            Return DBNull.Value
                        Case Is = ValueTypes._Double
                            If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                            Dim result As Double = 0
                            If Double.TryParse(Me.Text, result) Then
                                Return Convert.ToDouble(Me.Text)
                            End If
                            Return DBNull.Value
                        Case Is = ValueTypes._Int16
                            If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                            Dim result As Short = 0
                            If Short.TryParse(Me.Text, result) Then
                                Return Convert.ToInt16(Me.Text)
                            End If
                            Return DBNull.Value
                        Case Is = ValueTypes._Int32
                            If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                            Dim result As Integer = 0
                            If Integer.TryParse(Me.Text, result) Then
                                Return Convert.ToInt32(Me.Text)
                            End If
                            Return DBNull.Value
                        Case Is = ValueTypes._Int64
                            If String.IsNullOrEmpty(Me.Text) Then Return DBNull.Value
                            Dim result As Long = 0
                            If Long.TryParse(Me.Text, result) Then
                                Return Convert.ToInt64(Me.Text)
                            End If
                            Return DBNull.Value
                        Case Is = ValueTypes._SByte
                            Return Convert.ToSByte(Me.Text)
                        Case Is = ValueTypes._Single
                            Return Convert.ToSingle(Me.Text)
                        Case Is = ValueTypes._UInt16
                            Return Convert.ToUInt16(Me.Text)
                        Case Is = ValueTypes._UInt32
                            Return Convert.ToUInt32(Me.Text)
                        Case Is = ValueTypes._UInt64
                            Return Convert.ToUInt64(Me.Text)
                        Case Else
                            Return Nothing
                    End Select
                Catch ex As Exception
                    Return Nothing
                End Try
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal Value As Object)
            ' Nothing leaves Text unchanged, and any other object is stored through ToString;
            ' DBNull.Value.ToString is an empty string, so assigning DBNull clears the box.
            If Not Value Is Nothing Then Me.Text = Value.ToString
        End Set
    End Property

    ''' <summary>
    ''' Decimal is the default reading of Value when no type is chosen.
    ''' </summary>
    Public Property ValueType() As ValueTypes = ValueTypes._Decimal

    Private _ACTGenerateOnNew As Boolean = True
    <System.ComponentModel.Description("Generate incremental number:  TRUE automatically on 'new', FALSE on button click."), Browsable(True), Category("ACT!")> _
    Public Property ACTGenerateOnNew() As Boolean
        Get
            Return _ACTGenerateOnNew
        End Get
        Set(ByVal value As Boolean)
            ' Automatic generation and the manual button are exclusive: true hides the button,
            ' false shows it.
            Me.btn.Visible = Not value
            _ACTGenerateOnNew = value
        End Set
    End Property

    ''' <summary>
    ''' Number of characters requested from Numbers.GetRandomKeys when random text is enabled.
    ''' </summary>
    Private _ACTGenerateRandomLength As Integer = 8
    <Category("ACT!"), Browsable(True), System.ComponentModel.Description("Generate random text length")> _
    Public Property ACTGenerateRandomLength() As Integer
        Get
            Return _ACTGenerateRandomLength
        End Get
        Set(ByVal value As Integer)
            _ACTGenerateRandomLength = value
        End Set
    End Property

    ''' <summary>
    ''' False, the default, selects the next-in-sequence path in GenerateIncrementalText.
    ''' </summary>
    Private _ACTGenerateRandomText As Boolean = False
    <Browsable(True), System.ComponentModel.Description("Generate random text"), Category("ACT!")> _
    Public Property ACTGenerateRandomText() As Boolean
        Get
            Return _ACTGenerateRandomText
        End Get
        Set(ByVal value As Boolean)
            _ACTGenerateRandomText = value
        End Set
    End Property


    ''' <summary>
    ''' Created with the control; its visibility is tied to ACTGenerateOnNew and its clicks go to
    ''' btn_Click.
    ''' </summary>
    Friend WithEvents btn As System.Windows.Forms.Button = New System.Windows.Forms.Button

    Public Delegate Sub CustomEventArgs()
    ''' <summary>
    ''' Shared, so a handler receives clicks from every instance and gets no arguments to tell them
    ''' apart.
    ''' </summary>
    Public Shared Event ButtonClick As CustomEventArgs

    ''' <summary>
    ''' Runs only when ACTField is not Nothing and the box is empty, then reads the value stored in
    ''' the current record so an existing value is never overwritten.
    ''' </summary>
    Private Sub SetVisibleControls()
        If Not Me.ACTField Is Nothing Then

            If Me.Text = String.Empty Then

                ' If EntityBindingSource is Nothing, this line throws and RefreshUI's handler logs
                ' the error, so no number is generated.
                Dim newValue As Object = Me.ACTFieldDescriptor.GetValue(CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex))

                ' The Object comparison is late-bound, so Nothing takes the default of the stored
                ' type: an empty string and a numeric 0 both count as empty, and whitespace such
                ' as "  " becomes "" after Trim. Each of these allows generation.
                If newValue = Nothing Then
                    newValue = String.Empty
                Else
                    newValue = newValue.ToString.Trim
                End If

                If newValue = String.Empty AndAlso Me.ACTGenerateOnNew Then
                    GenerateIncrementalText()
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Writes a new value into the bound field of the current record. Any failure is caught and
    ''' logged, so callers never see an exception and the field may be left as it was.
    ''' </summary>
    Public Sub GenerateIncrementalText()
        Try
            If Me.ACTGenerateRandomText Then

                ' In this branch only the record field is written; Text is not updated here.
                Dim NewText As String = Numbers.GetRandomKeys(Me.ACTGenerateRandomLength)

                Select Case ACTFieldDescriptor.ACTFieldType
                    ' Int32, Int16, Double and SByte fields receive the key through
                    ' Convert.ToInt32, so a key that is not a valid Int32 digit string (for
                    ' example ten digits above 2147483647) throws, is logged and nothing is
                    ' written.
                    Case Is = Database.FieldDataType.Int32, Database.FieldDataType.Int16, Database.FieldDataType.Double, Database.FieldDataType.SByte
                        ACTFieldDescriptor.SetValue(CType(EntityBindingSource.Current, CustomSubEntityGallanex), Convert.ToInt32(NewText))
                    Case Else
                        ACTFieldDescriptor.SetValue(CType(EntityBindingSource.Current, CustomSubEntityGallanex), NewText)
                End Select

            Else

                ' Group, History and Ticket parents are looked up as Contact and SubOpportunity as
                ' Company. A parent not listed keeps the enum's default value.
                Dim parentMode As GallanexEnumorators.ACTParentEntityMode
                Select Case Me.EntityManager.ManagedEntity.ParentEntity
                    Case Is = Act.Framework.CustomEntities.ParentEntity.Contact : parentMode = GallanexEnumorators.ACTParentEntityMode.Contact
                    Case Is = Act.Framework.CustomEntities.ParentEntity.Company : parentMode = GallanexEnumorators.ACTParentEntityMode.Company
                    Case Is = Act.Framework.CustomEntities.ParentEntity.Opportunity : parentMode = GallanexEnumorators.ACTParentEntityMode.Opportunity
                    Case Is = Act.Framework.CustomEntities.ParentEntity.Group : parentMode = GallanexEnumorators.ACTParentEntityMode.Contact
                    Case Is = Act.Framework.CustomEntities.ParentEntity.History : parentMode = GallanexEnumorators.ACTParentEntityMode.Contact
                    Case Is = Act.Framework.CustomEntities.ParentEntity.SubOpportunity : parentMode = GallanexEnumorators.ACTParentEntityMode.Company
                    Case Is = Act.Framework.CustomEntities.ParentEntity.Ticket : parentMode = GallanexEnumorators.ACTParentEntityMode.Contact
                End Select

                ' The partial view for the managed entity is the table searched for the current
                ' highest value; its name is joined into the query text as returned.
                Dim ViewNameCustomTable As String = Data.SQL.GetViewNameCustomTable(Me.EntityManager, parentMode, GallanexEnumorators.EntityDataMode.PartialView)

                ' Doubling "]" keeps the alias inside the bracketed identifier: "a]b" becomes
                ' "[a]]b]".
                Dim fieldName As String = Me.ACTField.Replace("]", "]]")
                ' A text column is ordered by length first, then by text, so "10" ranks above
                ' "9".
                Dim orderBy As String = "[" & fieldName & "] DESC"
                If Array.IndexOf({Database.FieldDataType.Character, Database.FieldDataType.Uppercase, Database.FieldDataType.Lowercase, Database.FieldDataType.InitialCaps}, ACTFieldDescriptor.ACTFieldType) >= 0 Then orderBy = "LEN([" & fieldName & "]) DESC, " & orderBy
                ' TOP 1 with a descending order returns the single highest value of the column
                ' across the view.
                Dim result As Object = Data.SQL.GetHighestValue(Me.HostFramework, "SELECT TOP 1 [" & fieldName & "] FROM " & ViewNameCustomTable & " ORDER BY " & orderBy)

                ' An empty view or a null top value becomes 0, so the first number generated is 1.
                If result Is DBNull.Value Then result = 0

                Select Case ACTFieldDescriptor.ACTFieldType
                    Case Is = Database.FieldDataType.Int16, Database.FieldDataType.Int32
                        ' Late-bound addition on the returned value: 41 gives 42, which is written
                        ' to the field as Int32 and to Text as its string form.
                        Dim newValue As Object = result + 1
                        ACTFieldDescriptor.SetValue(CType(EntityBindingSource.Current, CustomSubEntityGallanex), Convert.ToInt32(newValue))
                        Me.Text = newValue
                        ' Exit Sub keeps numeric types from also reaching the string path below.
                        Exit Sub
                    Case Is = Database.FieldDataType.Double
                        Dim newValue As Object = result + 1
                        ' Double fields are written as Decimal: a highest value of 2.5 gives 3.5.
                        ACTFieldDescriptor.SetValue(CType(EntityBindingSource.Current, CustomSubEntityGallanex), Convert.ToDecimal(newValue))
                        Me.Text = newValue
                        Exit Sub
                End Select

                ' Text types and every type not handled above land here; the string from
                ' Numbers.GetNextNumber is written to both the field and the box, with 0 passed
                ' when the view had no value.
                Dim NewText As String = Numbers.GetNextNumber(result)
                ACTFieldDescriptor.SetValue(CType(EntityBindingSource.Current, CustomSubEntityGallanex), NewText)
                Me.Text = NewText

            End If
        Catch ex As Exception
            LogError.Write(ex, "GenerateIncrementalText")
        End Try
    End Sub
    ''' <summary>
    ''' After raising ButtonClick, asks for confirmation with No as the default button, so pressing
    ''' Enter does not generate.
    ''' </summary>
    Sub btn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn.Click
        Try
            Dim ee As New Gallanex.Common.Classes.CustomEventArgs
            RaiseEvent ButtonClick()
            If Not ee.Cancel Then
                If MessageBox.Show("Generate the next number now?", "Gallanex.UI.Impact.v5", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    GenerateIncrementalText()
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "txtAttachedTo_ButtonClick")
        End Try
    End Sub

    ''' <summary>
    ''' Setting Nothing detaches EntityChanged from the current binding source, so record changes
    ''' stop refreshing the control while the source reference itself is kept.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value
            If value Is Nothing And Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
        End Set
    End Property

#Region "Properties: Entity"

    Private _EntityName As String = String.Empty
    ''' <summary>
    ''' Stored only; the type converter supplies the list of choices in the designer.
    ''' </summary>
    <TypeConverterAttribute(GetType(Gallanex.Common.Classes.CustomControls.ACTTableTypeConverterWithEntity)), System.ComponentModel.Browsable(True), Category("ACT!")> _
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
            _EntityDescriptor = value

        End Set
    End Property


    <System.ComponentModel.Browsable(False)> _
    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
            ' Assigning a non-null manager is what starts the first RefreshUI; ACTField must
            ' already hold the alias by then.
            If Not value Is Nothing Then RefreshUI(Nothing)
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As System.Windows.Forms.BindingSource)
            ' Detaching from the old source before replacing it stops that source from calling
            ' EntityChanged on this control.
            If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            _EntityBindingSource = value

            If Not value Is Nothing Then
                ' Removing before adding leaves exactly one subscription even when the same source
                ' is assigned twice.
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Else
                If Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If

        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property


    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Reads EntityDescriptor directly, so it throws NullReferenceException if no
            ' descriptor has been set.
            Return EntityDescriptor.DisplayName
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityIcon() As Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As Icon)
            _EntityIcon = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As Bitmap)
            _EntityBitMap = value
        End Set
    End Property


#End Region

#End Region

#Region "Properties: ACT! Field"

    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityBindingSource As System.Windows.Forms.BindingSource
    Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As Icon

    Private _EntityBitMap As Bitmap
    Private _HostFramework As Act.Framework.ActFramework

    Private _ACTField As String = String.Empty
    ''' <summary>
    ''' The alias used both to find the field descriptor and as the column name in the highest-value
    ''' query; empty means the control is unbound.
    ''' </summary>
    <System.ComponentModel.Description("Set the ACT! field to bind to"), Browsable(True), TypeConverterAttribute(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList)), Category("ACT!")> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    <Category("ACT!"), _
        Browsable(True), _
        System.ComponentModel.Description("The users and/or teams which have privileges to this feild"), _
        Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    Private _ACTSecurity As String = String.Empty

    ''' <summary>
    ''' Filled by RefreshUI; once it is non-null, RefreshUI skips the lookup and only rechecks
    ''' generation.
    ''' </summary>
    Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = value
        End Set
    End Property


    ''' <summary>
    ''' Separate from the descriptor's own type; GenerateIncrementalText reads
    ''' ACTFieldDescriptor.ACTFieldType, not this property.
    ''' </summary>
    Private _ACTFieldType As Act.Framework.Database.FieldDataType = Database.FieldDataType.String
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            Return _ACTFieldType
        End Get
        Set(ByVal value As Act.Framework.Database.FieldDataType)
            _ACTFieldType = value
        End Set
    End Property

    Private _ACTBindable As Boolean = True
    <Category("ACT!"), Browsable(False), System.ComponentModel.Description("Is this control bindable to an ACT! field ")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal Value As Boolean)
            _ACTBindable = Value
        End Set
    End Property

    Private _ACTisRemovable As Boolean = True
    ''' <summary>
    ''' Exposed as String over a Boolean field, so VB conversion applies: "True" or "False" are
    ''' accepted and text such as "yes" throws InvalidCastException.
    ''' </summary>
    <System.ComponentModel.DefaultValue(True), System.ComponentModel.Browsable(False), System.ComponentModel.Category("ACT!"), System.ComponentModel.Description("Can the end-user remove this control from the form."), TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property

#End Region


#Region "Properties - Binding"

    <System.ComponentModel.Browsable(False)> _
    Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            ' Shares the backing field of ACTFieldDescriptor; the setter discards its value, so
            ' the descriptor changes only through ACTFieldDescriptor or RefreshUI.
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)

        End Set
    End Property

#End Region

#Region "Properties - Form"

    Private _isEnabled As Boolean = True
    <System.ComponentModel.Browsable(False)> _
    Public Property IsEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            ' Only true sets a colour (white); false leaves the current BackColor unchanged.
            If value Then
                Me.BackColor = Color.White
            End If
        End Set
    End Property

    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing

    Private _isVisible As Boolean = True
    <System.ComponentModel.Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
        End Set
    End Property

    Private _tooltip As String = String.Empty
    <System.ComponentModel.Category("ACT!"), System.ComponentModel.Browsable(True)> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
        End Set
    End Property


#End Region

    Private Sub Me_Changed() Handles Me.TextChanged

        Try


        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' The sender is not used; the same steps run whether the call comes from the EntityManager
    ''' setter or from a record change.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try

            ' Once the field descriptor is resolved, later record changes that reach here through
            ' EntityChanged only rerun SetVisibleControls, which may generate a number.
            If Not Me.ACTFieldDescriptor Is Nothing Then
                If Me.EntityBindingSource IsNot Nothing Then SetVisibleControls()
                Exit Sub
            End If
            ' With no manager, an unbound control exits quietly, while a bound one throws into
            ' this method's own handler and is logged with the alias.
            If Me.EntityManager Is Nothing Then
                If Me.ACTField = String.Empty Then
                    Exit Sub
                Else
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If
            End If

            ' Resolves the descriptor by alias within the current manager; Nothing means the alias
            ' was not found.
            Me.ACTFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(ACTField, Me.EntityManager)

            If Not Me.ACTFieldDescriptor Is Nothing Then
                ' Attributes are applied from the descriptor before the first generation check,
                ' and on later refreshes this line is skipped because of the early exit above.
                SetAttributes.Base_Proccessing(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)
                SetVisibleControls()
            Else
                ' An unresolved alias disables and hides the control, unless it begins with
                ' "ACTIVITY " or "TBL_ACTIVITY ", in which case the control stays as it is.
                If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                    Me.Enabled = False
                    Me.Visible = False
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
        End Try
    End Sub

    ''' <summary>
    ''' Handler attached to CurrentItemChanged; moving to another record reruns the refresh and may
    ''' generate a number for it.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshUI(sender)
    End Sub

End Class
End Namespace
