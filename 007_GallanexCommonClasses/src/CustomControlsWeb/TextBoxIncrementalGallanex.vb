Option Explicit On

Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports System.ComponentModel
Namespace CustomControlsWeb
''' <summary>
''' Web text box bound to one custom-table field. It fills an empty field either with the next value
''' after the highest value stored in the table, or with random text. It also carries the designer
''' and binding properties the form host sets.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> Public Class TextBoxIncrementalGallanex
  Inherits System.Web.UI.WebControls.TextBox
  Public Delegate Sub CustomEventArgs()
  Public Enum ValueTypes As Integer
    _Byte = 1
    _Decimal = 2
    _Double = 3
    _Int16 = 4
    _Int32 = 5
    _Int64 = 6
    _SByte = 7
    _Single = 8
    _UInt16 = 9
    _UInt32 = 10
    _UInt64 = 11
  End Enum
#Region " Private Vars/Properties "
  Private _ACTGenerateRandomText As Boolean = False
  Private _ACTGenerateOnNew As Boolean = True
  Private _ACTGenerateRandomLength As Integer = 8
  Private _ValueType As ValueTypes = ValueTypes._Decimal
#End Region

#Region " Custom Properites "
  <Browsable(False)> Public Property Size() As String
    Get
      Return Style("Width") & ", " & Style("Height")
    End Get
    Set(ByVal value As String)
      ' Expects "width, height", with or without px. For example, "120, 20" gives Width 120px and
      ' Height 20px. A value without a comma throws from Substring.
      Style("Height") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
      Style("Width") = value.Substring(0, value.IndexOf(",")).Replace("px", "") & "px"

    End Set
  End Property
  <Browsable(False)> Public Property Location() As String
    Get
      Return Style("Left") & ", " & Style("Top")
    End Get
    Set(ByVal value As String)
      ' Expects "left, top", with or without px. For example, "10, 30" gives Left 10px and Top 30px.
      Style("Top") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
      Style("Left") = value.Substring(0, value.IndexOf(",")).Replace("px", "") & "px"
    End Set
  End Property


  <Browsable(False)> Public Property Font() As String
    Get
      Return CStr(ViewState("Font"))
    End Get
    Set(ByVal value As String)
      Dim converter As System.ComponentModel.TypeConverter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
      ' Parsed with the current UI culture, so the decimal separator in the size follows that
      ' culture.
      Dim f1 As System.Drawing.Font = CType(converter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value), System.Drawing.Font)
      ViewState("Font") = value
      Style("font-family") = f1.Name
      Style("font-size") = f1.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"
      ' Styles the font lacks are removed, so a font set earlier leaves no bold or italic behind.
      If f1.Bold = True Then Style("font-weight") = "700" Else Style.Remove("font-weight")
      If f1.Italic = True Then Style("font-style") = "italic" Else Style.Remove("font-style")
      If f1.Underline = True Then Style("text-decoration") = "underline" Else Style.Remove("text-decoration")
      ' Both styles use the same key, so when a font has underline and strikeout, both are kept.
      If f1.Strikeout = True Then Style("text-decoration") = If(f1.Underline, "underline line-through", "line-through")
      f1.Dispose()
    End Set
  End Property

  <Browsable(False)> Public ReadOnly Property ACTPropertyName() As String
    Get
      ' Name of the property the binding host reads and writes.
      Return "Text"
    End Get
  End Property

  Public Property Value() As Object
    Get
      ' Empty text gives Nothing. So does text that fails to convert or overflows the chosen type;
      ' for example, "300" with _Byte returns Nothing.
      If Me.Text = String.Empty Then Return Nothing

      Try
        Select Case ValueType
          Case ValueTypes._Byte
            Return Convert.ToByte(Text)
          Case ValueTypes._Decimal
            Return Convert.ToDecimal(Text)
          Case ValueTypes._Double
            Return Convert.ToDouble(Text)
          Case ValueTypes._Int16
            Return Convert.ToInt16(Text)
          Case ValueTypes._Int32
            Return Convert.ToInt32(Text)
          Case ValueTypes._Int64
            Return Convert.ToInt64(Text)
          Case ValueTypes._SByte
            Return Convert.ToSByte(Text)
          Case ValueTypes._Single
            Return Convert.ToSingle(Text)
          Case ValueTypes._UInt16
            Return Convert.ToUInt16(Text)
          Case ValueTypes._UInt32
            Return Convert.ToUInt32(Text)
          Case ValueTypes._UInt64
            Return Convert.ToUInt64(Text)
          Case Else
            Return Nothing
        End Select


      Catch ex As Exception
        Return Nothing
      End Try
    End Get
    Set(ByVal value As Object)
      ' Assigning Nothing leaves the current text unchanged.
      If Not (value Is Nothing) Then
        Text = value.ToString()
      End If
    End Set
  End Property

  Property ValueType() As ValueTypes
    Get
      Return _ValueType
    End Get
    Set(ByVal Value As ValueTypes)
      _ValueType = Value
    End Set
  End Property

  <Browsable(True), Description("Generate incremental number:  TRUE automatically on 'new', FALSE on button click."), Category("ACT!")> _
Public Property ACTGenerateOnNew() As Boolean
    Get
      Return _ACTGenerateOnNew
    End Get
    Set(ByVal value As Boolean)
      ' The button shows only when generation is not automatic on new records.
      btn.Visible = Not value
      _ACTGenerateOnNew = value
    End Set
  End Property

  <Description("Generate random text length"), Category("ACT!"), Browsable(True)> _
  Public Property ACTGenerateRandomLength() As Integer
    Get
      Return _ACTGenerateRandomLength
    End Get
    Set(ByVal value As Integer)
      _ACTGenerateRandomLength = value
    End Set
  End Property

  <Browsable(True), Category("ACT!"), Description("Generate random text")> _
  Public Property ACTGenerateRandomText() As Boolean
    Get
      Return _ACTGenerateRandomText
    End Get
    Set(ByVal value As Boolean)
      _ACTGenerateRandomText = value
    End Set
  End Property
#End Region

#Region " My Control Controls "
  Friend WithEvents btn As New Windows.Forms.Button
  Shared Event ButtonClick As CustomEventArgs 'Event to be raised when the button is clicked
#End Region

#Region " New() "
  Public Sub New()
    MyBase.New()
  End Sub
#End Region


  ''' <summary>
  ''' Generates only when both the box text and the stored field value are empty. A record that
  ''' already has a number is never renumbered on refresh.
  ''' </summary>
  Private Sub SetVisibleControls()
    'Set text box value if it has no value
    If True Then
      ' 05 Feb 10, I decided to put the code back in the "New" event also.  There was still problems with saving a new record.
      ' in some cases (refer to sig. f.).
      ' 29 Jan 10, I can NOT seem to save the value in the textbox when a new contact is inserted.
      ' I setup the same code in the RefreshUI() and generally it seems to work, but not on
      ' new records saves.
      ' This code resides in two places since the RefreshUI() will not necessairly run
      ' again on a new contact saving post record click on the New Button.
      ' During testing I ran across a few instances in which both routines
      ' are needed to update the textbox for guranteed generation of a value:
      ' The invoice # control on the Impact form is a prime example.
      'If the allow edit button is pressed on a impact form
      ' Actually I think the RefreshUI may be getting fired twice on a record update, as there is no 
      ' need to do it the 2nd time.
      If Not Me.ACTField Is Nothing Then
        If Me.Text = String.Empty Then
          Dim objValue As Object = CType(Me.ACTFieldDescriptor, MutableEntities.MutableEntityFieldDescriptor).GetValue(CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex))

          ' Null and whitespace-only stored values are both treated as empty.
          If objValue = Nothing Then
            objValue = String.Empty
          Else
            objValue = objValue.ToString.Trim
          End If
          If objValue = String.Empty Then
            ' Automatic generation happens only in generate-on-new mode. Otherwise the user starts
            ' it with the button.
            If Me.ACTGenerateOnNew Then
              Me.GenerateIncrementalText()
            End If
          End If
        End If
        'hmmm not in use should never get here
      Else
        If Not Me.ACTField Is Nothing Then

          If Me.Text = String.Empty Then

            Dim objFields() As CustomEntityFieldDescriptor = Me.EntityManager.GetCustomEntityFieldDescriptors

            For X As Integer = 0 To objFields.Length - 1

              Dim currentFieldDescriptor As CustomEntityFieldDescriptor = objFields(X)
              If Not currentFieldDescriptor.Alias Is Nothing Then

                If currentFieldDescriptor.Alias.ToUpper = Me.ACTField.ToUpper Then

                  Dim objValue As Object = CType(currentFieldDescriptor, MutableEntities.MutableEntityFieldDescriptor).GetValue(CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex))
                  If objValue = Nothing Then
                    objValue = String.Empty
                  Else
                    objValue = objValue.ToString.Trim
                  End If
                  If objValue = String.Empty Then
                    If Me.ACTGenerateOnNew = False Then
                      Me.GenerateIncrementalText()
                    End If
                  End If
                  Exit For

                End If
              End If
            Next
          End If
        End If
      End If
    End If
  End Sub
  ''' <summary>
  ''' Writes the generated value to the bound entity (EntityBindingSource.Current) through
  ''' ACTFieldDescriptor, and to Text on the incremental path. Errors are logged, not rethrown, so
  ''' the form keeps running and the field stays as it was.
  ''' </summary>
  Sub GenerateIncrementalText()
    Try


      If ACTGenerateRandomText = True Then
        Dim strRand As String = Gallanex.Common.Utilities.Numbers.GetRandomKeys(Me.ACTGenerateRandomLength)

        Select Case CType(Me.ACTFieldDescriptor, MutableEntities.MutableEntityFieldDescriptor).ACTFieldType
          Case FieldDataType._Integer16, FieldDataType._Integer32, FieldDataType._Decimal, FieldDataType._Integer64

            ' Numeric field types get the random text as an Int32. Text that cannot be parsed
            ' throws, the catch below logs it, and no value is set.
            CType(Me.ACTFieldDescriptor, MutableEntities.MutableEntityFieldDescriptor).SetValue(CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex), Convert.ToInt32(strRand))
          Case Else
            CType(Me.ACTFieldDescriptor, MutableEntities.MutableEntityFieldDescriptor).SetValue(CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex), strRand)
        End Select

      Else
        'see if we need to inherit the parent value from the existing records
        Dim ACTParentEntityMode As Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode = Nothing
        ' Parent entities not listed here leave the mode at its default value.
        Select Case Me.EntityManager.ManagedEntity.ParentEntity
          Case Is = ParentEntity.AccountManager
            ACTParentEntityMode = Common.Utilities.GallanexEnumorators.ACTParentEntityMode.Ignore
          Case Is = ParentEntity.Groups
            ACTParentEntityMode = Common.Utilities.GallanexEnumorators.ACTParentEntityMode.UseGroupParent
          Case Is = ParentEntity.Records
            ACTParentEntityMode = Common.Utilities.GallanexEnumorators.ACTParentEntityMode.UseRecordParent
          Case Is = ParentEntity.Activity_Detail
            ACTParentEntityMode = Common.Utilities.GallanexEnumorators.ACTParentEntityMode.Ignore
          Case Is = ParentEntity.ACT_Activity 'No Parent
            ACTParentEntityMode = Common.Utilities.GallanexEnumorators.ACTParentEntityMode.Ignore
          Case Is = ParentEntity.TBL_Activity
            ACTParentEntityMode = Common.Utilities.GallanexEnumorators.ACTParentEntityMode.UseGroupParent
          Case Is = ParentEntity.Attendees
            ACTParentEntityMode = Common.Utilities.GallanexEnumorators.ACTParentEntityMode.Ignore
        End Select
        '05 Feb 10, I'm not sure I like the current arrangement.  The default "FUNCTIONAL" datamode works
        ' great for the creation of numbers but has a problem in that it dosen't show values for "follow-up" items
        'etc.
        'Pulling the max value from the readonly set could allow for duplicates values to occur, thought not overly
        'likely.
        'A final solution would be to better encapulate the code for shortcut.
        'A final final solution might be to create a custom entity and use the bang table and
        'can it exists outside of a companies?
        'See sig. f for other issues with this routine
        Dim strView As String = Gallanex.Common.Data.SQL.GetViewNameCustomTable(Me.EntityManager, ACTParentEntityMode, _
        Common.Utilities.GallanexEnumorators.EntityDataMode.FunctionallyRead)

        ' TOP 1 with ORDER BY DESC returns the highest stored value; a text column is ordered by
        ' length first, so "10" ranks above "9". Any "]" in the field name is doubled so the name
        ' stays a single bracketed identifier.
        Dim strOrderBy As String = "[" & Replace(Me.ACTField, "]", "]]") & "] DESC"
        If Array.IndexOf({FieldDataType.Character, FieldDataType.Uppercase, FieldDataType.Lowercase, FieldDataType.InitialCaps}, CType(Me.ACTFieldDescriptor, MutableEntities.MutableEntityFieldDescriptor).ACTFieldType) >= 0 Then strOrderBy = "LEN([" & Replace(Me.ACTField, "]", "]]") & "]) DESC, " & strOrderBy
        Dim objValue As Object = Common.Data.SQL.GetHighestValue(Me.HostFramework, "SELECT TOP 1 [" & Replace(Me.ACTField, "]", "]]") & "] FROM " & strView & " ORDER BY " & strOrderBy)

        ' An empty table, or a highest value of NULL, counts as 0, so the first generated number
        ' is 1.
        If objValue Is DBNull.Value Then objValue = 0

        Select Case CType(Me.ACTFieldDescriptor, MutableEntities.MutableEntityFieldDescriptor).ACTFieldType
          Case FieldDataType._Integer16, FieldDataType._Integer32
            ' For example, a highest value of 41 stores 42 in the entity and shows "42" in the
            ' box.
            Dim intValue As Object = objValue + 1
            CType(Me.ACTFieldDescriptor, MutableEntities.MutableEntityFieldDescriptor).SetValue(CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex), Convert.ToInt32(intValue))
            Me.Text = CStr(intValue)
            Exit Select
          Case FieldDataType._Decimal
            Dim DecValue As Object = objValue + 1
            CType(Me.ACTFieldDescriptor, MutableEntities.MutableEntityFieldDescriptor).SetValue(CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex), Convert.ToDecimal(DecValue))
            Me.Text = CStr(DecValue)

          Case Else
            ' Non-numeric field types use the highest value's text, and GetNextNumber derives the
            ' next value from it.
            Dim strValue As String = Gallanex.Common.Utilities.Numbers.GetNextNumber(CStr(objValue))
            CType(Me.ACTFieldDescriptor, MutableEntities.MutableEntityFieldDescriptor).SetValue(CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex), strValue)
            Me.Text = strValue
        End Select
      End If
    Catch ex As Exception
      Gallanex.Common.Utilities.LogError.Write(ex, "GenerateIncrementalText")
    End Try
  End Sub

#Region "Control Events"

  Public Sub btn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn.Click
    Try
      Dim args As New Gallanex.Common.Classes.CustomEventArgs
      ' ButtonClick is Shared, so every handler attached through any instance receives it.
      RaiseEvent ButtonClick()
      If args.Cancel = False Then
        ' The default button is No, so pressing Enter does not generate a number.
        If MessageBox.Show("Generate the next number now?", "Gallanex.UI.Impact.v4", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
          Me.GenerateIncrementalText()
        End If
      End If
    Catch ex As Exception
      Gallanex.Common.Utilities.LogError.Write(ex, "txtAttachedTo_ButtonClick")
    End Try

  End Sub
#End Region

#Region "Common ACT Code"
#Region "ACT Private Variables"
  Private _HostFramework As Act.Framework.ActFramework
  Private _EntityName As String = String.Empty
  Private _EntityDescriptor As CustomEntityDescriptor
  Private _EntityBindingSource As BindingSource
  Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
  Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
  Private _EntityIcon As Icon
  Private _EntityBitMap As Bitmap
  Private _ACTField As String = String.Empty
  Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
  Private _ACTFieldType As Act.Framework.Database.FieldDataType = 1
  Private _ACTBindable As Boolean = True
  Private _ACTisRemovable As Boolean = True
  Private _ACTSecurity As String = String.Empty
  Private imgNotEnabled As Bitmap = Nothing
  Private imgNotVisible As Bitmap = Nothing
#End Region

#Region "Control related to this object"
  <Browsable(False)> Public Property HostFramework() As Act.Framework.ActFramework
    Get
      Return _HostFramework
    End Get
    Set(ByVal Value As Act.Framework.ActFramework)
      _HostFramework = Value
    End Set
  End Property

  <Browsable(True), Category("ACT!"), TypeConverter(GetType(CustomControls.ACTTableTypeConverterWithEntity))> _
 Public Property EntityName() As String
    Get
      Return _EntityName

    End Get
    Set(ByVal Value As String)
      _EntityName = Value
    End Set
  End Property

  <Browsable(True)> Public Property EntityDescriptor() As CustomEntityDescriptor
    Get
      Return _EntityDescriptor
    End Get
    Set(ByVal Value As CustomEntityDescriptor)
      _EntityDescriptor = Value
    End Set
  End Property



  <Browsable(False)> Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Get
      Return _EntityManager

    End Get
    Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
      ' Assigning a manager resolves the field and may generate a value right away. HostFramework,
      ' ACTField and EntityBindingSource should be set before this.
      _EntityManager = Value
      If Not Value Is Nothing Then
        RefreshUI(Nothing)
      End If

    End Set
  End Property
  <Browsable(False)> Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
    Get
      Return _EntityBindingSource
    End Get
    Set(ByVal Value As System.Windows.Forms.BindingSource)
      If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
      _EntityBindingSource = Value
      If Not Value Is Nothing Then
        ' Remove before add, so that assigning the same source twice does not attach EntityChanged
        ' twice.
        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
        AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
      Else
        If Not _EntityBindingSource Is Nothing Then
          RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
        End If
      End If
    End Set
  End Property

  <Browsable(False)> _
Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
    Get
      Return _EntityList
    End Get
    Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
      _EntityList = Value
    End Set
  End Property
  <Browsable(False)> Public ReadOnly Property EntityDisplayName() As String
    Get
      ' Throws if EntityDescriptor has not been set.
      Return EntityDescriptor.DisplayName
    End Get
  End Property
  <Browsable(False)> Public Property EntityIcon() As Icon
    Get
      Return _EntityIcon
    End Get
    Set(ByVal Value As Icon)
      _EntityIcon = Value
    End Set
  End Property
  <Browsable(False)> Public Property EntityBitMap() As Bitmap
    Get
      Return _EntityBitMap
    End Get
    Set(ByVal Value As Bitmap)
      _EntityBitMap = Value
    End Set
  End Property
#End Region

#Region "Controls related to the .NET property grid"
  <Category("ACT!"), Browsable(True), Description("Set the ACT! field to bind to"), TypeConverter(GetType(CustomControls.ACTCustomTableFieldList))> _
    Public Property ACTField() As String
    Get
      Return _ACTField
    End Get
    Set(ByVal Value As String)
      _ACTField = Value
    End Set
  End Property
#End Region
  <Browsable(True), Category("ACT!"), _
        Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), Description("The users and/or teams which have privileges to this feild")> _
   Public Property ACTSecurity() As String
    Get
      Return _ACTSecurity
    End Get
    Set(ByVal value As String)
      _ACTSecurity = value
    End Set
  End Property
  <Browsable(False)> Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
    Get
      Return _ACTFieldDescriptor

    End Get
    Set(ByVal Value As CustomEntityFieldDescriptor)
      _ACTFieldDescriptor = Value
    End Set
  End Property
  <Browsable(False)> _
Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
    Get
      Return _ACTFieldType
    End Get
    Set(ByVal Value As Act.Framework.Database.FieldDataType)
      _ACTFieldType = Value
    End Set
  End Property
  <Browsable(False), Category("ACT!"), Description("Is this control bindable to an ACT! field ")> _
       Public Property ACTBindable() As Boolean
    Get
      Return _ACTBindable
    End Get
    Set(ByVal Value As Boolean)
      _ACTBindable = Value
    End Set
  End Property
  <Browsable(False), Category("ACT!"), DefaultValue(True), Description("Can the end-user remove this control from the form."), _
TypeConverter(GetType(CustomControls.DesignerTypeConverter))> Public Property ACTisRemovable() As String
    Get
      Return _ACTisRemovable
    End Get
    Set(ByVal Value As String)
      _ACTisRemovable = Value
    End Set
  End Property

  ''' <summary>
  ''' Reads the same backing field as ACTFieldDescriptor.
  ''' </summary>
  <Browsable(False)> Public Property FieldDescriptor() As CustomEntityFieldDescriptor
    Get
      Return _ACTFieldDescriptor
    End Get
    Set(ByVal Value As CustomEntityFieldDescriptor)

    End Set
  End Property

  Private _isEnabled As Boolean = True
  <Browsable(False)> _
Public Property isEnabled() As Boolean
    Get
      Return _isEnabled
    End Get
    Set(ByVal value As Boolean)
      _isEnabled = value
      ' Only enabling resets the colour. Disabling leaves BackColor as it was.
      If value Then
        Me.BackColor = System.Drawing.Color.White
      End If
    End Set
  End Property

  Private _isVisible As Boolean = True
  <Browsable(False)> Public Property isVisible() As Boolean
    Get
      Return _isVisible
    End Get
    Set(ByVal value As Boolean)
      _isVisible = value
    End Set
  End Property

  Private _tooltip As String = String.Empty
  <Browsable(True), Category("ACT!")> Public Property Tooltip() As String
    Get
      Return _tooltip
    End Get
    Set(ByVal value As String)
      _tooltip = value
    End Set
  End Property
  Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
    If Me.Enabled = False Then
      e.Graphics.DrawImage(Me.imgNotEnabled, e.ClipRectangle.Width - Me.imgNotEnabled.Width, e.ClipRectangle.Height - Me.imgNotEnabled.Height)

    End If
    If Me.Enabled = False Then
      e.Graphics.DrawImage(Me.imgNotVisible, e.ClipRectangle.Width - Me.imgNotVisible.Width, e.ClipRectangle.Height - Me.imgNotVisible.Height)

    End If
  End Sub
#End Region

#Region "Events Specific to this control"


#End Region

#Region "Common Code"
#Region "Events"

  Private Sub Me_Changed() Handles Me.TextChanged
    Try

    Catch ex As Exception
      Throw ex
    End Try
  End Sub
  Private Sub RefreshUI(ByVal sender As Object)
    Try
      ' Once the descriptor is resolved, later refreshes only attempt generation and exit here.
      ' Attributes are set only on the first successful resolve.
      If Not Me.ACTFieldDescriptor Is Nothing Then
        If Me.EntityBindingSource IsNot Nothing Then SetVisibleControls()
        Exit Sub
      ElseIf Me.EntityManager Is Nothing Then
        ' Thrown into the catch below, so it is logged rather than raised to the caller.
        Throw New Exception("Entity Manager name can not be blank: RefreshUI")
      End If
      _ACTFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)
      If Not Me.ACTFieldDescriptor Is Nothing Then
        Gallanex.Common.Classes.CustomControls.SetAttributes.bi(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager)
        SetVisibleControls()
      Else
        ' Fields that do not resolve are hidden and disabled. Names starting with "ACTIVITY " or
        ' "TBL_ACTIVITY " are the exception and stay as they are.
        If Me.ACTField.StartsWith("ACTIVITY ") = False And Me.ACTField.StartsWith("TBL_ACTIVITY ") = False Then
          Me.Enabled = False
          Me.Visible = False
        End If
      End If

    Catch ex As Exception
      Gallanex.Common.Utilities.LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
    End Try
  End Sub
  Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    RefreshUI(sender)

  End Sub
#End Region
#End Region
End Class
End Namespace
