' TextBox for integer input bound to an ACT! field through its Value property. Keystrokes are
' filtered to digits, minus and the culture's separators, and Value turns the text into an Int32
' or DBNull. Assigning EntityManager triggers RefreshUI, which resolves the ACTField alias to a
' field descriptor once. It then passes that descriptor to SetAttributes.ck, or else disables and
' hides the control unless the alias names an activity field. CurrentItemChanged on the assigned
' EntityBindingSource also calls RefreshUI. Clearing HostFramework detaches that handler.
Option Explicit On
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports System.Drawing.Design
Imports Gallanex.Common.Utilities


Namespace CustomControls

    <ToolBoxBitmap(GetType(Janus.Windows.GridEX.EditControls.NumericEditBox))>
    Public Class NumericEditBoxGallanex : Inherits System.Windows.Forms.TextBox


        Public Sub New()
        End Sub

        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As System.Exception
                Throw ex
            End Try
        End Sub

#Region "Act! Entity Properties "

        ''' <summary>
        ''' Tells binding to use Value rather than Text, so bound data goes through the Int32/DBNull
        ''' conversion below.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName() As String
            Get
                Return "Value"
            End Get
        End Property

        ''' <summary>
        ''' The getter returns DBNull for empty or non-integer text, and otherwise the parsed Int32.
        ''' </summary>
        <Browsable(False)>
        Public Property Value() As Object
            Get
                If Me.Text = String.Empty Then
                    Return DBNull.Value
                End If
                Try
                    If String.IsNullOrEmpty(Me.Text) Then
                        Return DBNull.Value
                    End If

                    Dim textValue As String = Me.Text
                    Dim parsed As Integer = 0
                    ' TryParse uses the current culture with integer style. "42" and "-7" parse,
                    ' but "3.5", "1,000" and a lone "-" all fail and give DBNull, even though the
                    ' key filter lets those characters be typed.
                    If Integer.TryParse(textValue, parsed) Then
                        Return Convert.ToInt32(Me.Text)
                    End If

                    Return DBNull.Value

                Catch ex As Exception
                    Me.Text = String.Empty
                    LogError.Write(ex, "")
                    Return DBNull.Value
                End Try

            End Get
            Set(ByVal value As Object)
                ' DBNull clears the box and any other value shows its ToString(). Passing Nothing
                ' instead of DBNull throws NullReferenceException at value.ToString().
                If value Is DBNull.Value Then
                    Me.Text = ""
                Else
                    Me.Text = value.ToString()
                End If
            End Set
        End Property


#End Region


        ''' <summary>
        ''' Only typed characters are filtered. Text assigned through Text or Value is not checked
        ''' here.
        ''' </summary>
        Private Sub Me_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
            Dim Chars As String = "-0123456789" & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator
            ' Any character not in the allowed set is swallowed, except Backspace. For example, in
            ' a culture using "." and ",", "a" is blocked while "5", "-", "." and "," pass.
            If (Chars.IndexOf(e.KeyChar) = -1 AndAlso e.KeyChar <> ChrW(Keys.Back)) Then
                e.Handled = True
            End If
        End Sub

        Private Sub SetVisibleControls()

        End Sub

#Region "Act! Recurrring Entity Properties "


        ''' <summary>
        ''' Setting Nothing while a binding source is assigned detaches EntityChanged, which stops
        ''' further RefreshUI calls. The source itself stays assigned.
        ''' </summary>
        <Browsable(False)>
        Public Property HostFramework As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
                If value Is Nothing And _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property
        Private _HostFramework As ActFramework

        <Browsable(True)>
        <Category("ACT!")>
        <TypeConverterAttribute(GetType(ACTTableTypeConverterWithEntity))>
        Public Property EntityName() As String = String.Empty
        <Browsable(True)>
        Public Property EntityDescriptor() As CustomEntityDescriptor
        ''' <summary>
        ''' Assigning a manager runs RefreshUI immediately. ACTField, HostFramework and
        ''' EntityDescriptor therefore need to be set before the manager, because the lookup reads
        ''' them at that moment.
        ''' </summary>
        <Browsable(False)>
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                If value IsNot Nothing Then
                    RefreshUI(Nothing)
                End If
            End Set
        End Property
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        ''' <summary>
        ''' Moves the CurrentItemChanged subscription to the new source. The remove-then-add keeps
        ''' exactly one handler attached even if the same source is assigned again.
        ''' </summary>
        <Browsable(False)>
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                If _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                _EntityBindingSource = value
                If value IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If _EntityBindingSource IsNot Nothing Then
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    End If
                End If
            End Set
        End Property
        Private _EntityBindingSource As BindingSource
        <Browsable(False)>
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName As String
            Get
                Return EntityDescriptor.DisplayName
            End Get
        End Property
        <Browsable(False)>
        Public Property EntityIcon() As Drawing.Icon

        <Browsable(False)>
        Public Property EntityBitMap() As Drawing.Bitmap

#End Region

#Region "Act! Entity Field Properties "
        <Category("ACT!")>
        <Browsable(True)>
        <Description("Set the ACT! field to bind to")>
        <TypeConverter(GetType(ACTCustomTableFieldList))>
        Public Property ACTField() As String = String.Empty


        <Category("ACT!")>
        <Browsable(True)>
        <Description("The users and/or teams which have privileges to this feild")>
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))>
        Public Property ACTSecurity() As String = String.Empty


        <Browsable(False)>
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
        ''' <summary>
        ''' Defaults to the FieldDataType value 7 and, unlike the other controls here, can be
        ''' reassigned.
        ''' </summary>
        <Browsable(False)>
        Public Property ACTFieldType() As FieldDataType = CType(7, FieldDataType)

        <Browsable(False)>
        <Description("Is this control bindable to an ACT! field ")>
        Public Property ACTBindable() As Boolean = True
        <Category("ACT!")>
        <DefaultValue(True)>
        <Browsable(False)>
        <Description("Can the end-user remove this control from the form.")>
        <TypeConverter(GetType(Gallanex.Common.DocEngine.CustomFields.DesignerTypeConverter))>
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property
        Private _ACTisRemovable As Boolean = True


        ''' <summary>
        ''' Reads ACTFieldDescriptor, so it returns whatever RefreshUI resolved.
        ''' </summary>
        <Browsable(False)>
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)

            End Set
        End Property

#End Region

#Region "Security Properties"

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing


        Private _isEnabled As Boolean = True
        <Browsable(False)>
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                ' Setting False requires a parent. If Parent is Nothing, reading Parent.BackColor
                ' throws NullReferenceException.
                If value = False Then
                    BackColor = Parent.BackColor
                Else
                    ' Re-enabling sets white rather than restoring the previous BackColor, and
                    ' Invalidate repaints the box.
                    BackColor = Color.White
                End If
                Invalidate()
            End Set
        End Property

        Private _isVisible As Boolean = True
        <Browsable(False)>
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                Invalidate()
            End Set
        End Property

        Private _tooltip As String = String.Empty
        <Browsable(True)>
        <Category("Custom")>
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Invalidate()
            End Set
        End Property


#End Region


        ''' <summary>
        ''' Resolves the field descriptor at most once per control. Every exception is caught and
        ''' logged together with the ACTField value, so callers such as the EntityManager setter and
        ''' EntityChanged never see a failure.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                ' Once a descriptor has been resolved, later calls from EntityManager assignment
                ' or CurrentItemChanged return here at once.
                If Not ACTFieldDescriptor Is Nothing Then Exit Sub

                If Me.EntityManager Is Nothing Then

                    ' With no manager, an empty alias is a silent no-op. A non-empty alias throws,
                    ' and the catch below logs it.
                    If Me.ACTField = String.Empty Then
                        Exit Sub
                    Else
                        Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                    End If
                End If

                ' Looks up the descriptor by alias in the current entity manager. The result
                ' decides between applying field attributes and hiding the control.
                Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)

                If Not Me.ACTFieldDescriptor Is Nothing Then
                    ' Passes the host framework, this control, the resolved descriptor, the
                    ' manager and the entity descriptor, in that order.
                    Call SetAttributes.ck(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)
                    Call SetVisibleControls()

                Else

                    ' An unresolved alias hides and disables the control unless it begins with
                    ' "ACTIVITY " or "TBL_ACTIVITY ", trailing space included. For example,
                    ' "TBL_ACTIVITY REGARDING" leaves the control as it is, while "ACTIVITYDATE"
                    ' or "COMPANY NAME" hides it.
                    If Me.ACTField.StartsWith("ACTIVITY ") = False And Me.ACTField.StartsWith("TBL_ACTIVITY ") = False Then
                        Me.Enabled = False
                        Me.Visible = False
                        Exit Sub
                    End If

                End If
            Catch ex As Exception
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & ACTField)
            End Try

        End Sub

        ''' <summary>
        ''' Every current-item change re-runs RefreshUI. That call does nothing once
        ''' ACTFieldDescriptor has been resolved.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
            RefreshUI(sender)
        End Sub


    End Class

End Namespace
