' Extends CheckedListBox so its checked items can be read and written as one delimited string
' through Value, and so it can look up an entity field descriptor and apply its attributes once an
' entity manager or binding source is supplied. Value's getter joins the text of the checked items
' with ValueSeparator, while its setter checks every item whose text occurs anywhere in the given
' string. Assigning a non-Nothing EntityManager, or a CurrentItemChanged event from the attached
' EntityBindingSource, runs RefreshUI. RefreshUI looks up the descriptor for ACTField and caches
' it in ACTFieldDescriptor. If no descriptor is found, the list is disabled and hidden unless the
' field name starts with an activity prefix. Errors in these paths are written to the error log
' rather than thrown.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Database
Imports Gallanex.Common.Utilities


Namespace CustomControls

    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.CheckedListBox))> _
    Public Class CheckedListBoxGallanex
        Inherits System.Windows.Forms.CheckedListBox

#Region " Control Properties "
        ''' <summary>
        ''' Returns the fixed name "Value", the delimited-string property of this class.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            Get
                Return "Value"
            End Get
        End Property

        ''' <summary>
        ''' Text appended after each checked item by GetCheckedItemsStringValue and trimmed once
        ''' from the end. It plays no part in SetCheckedItemsStringValue, which matches by
        ''' substring.
        ''' </summary>
        Public Property ValueSeparator() As String
            Get
                Return Me.m_valueSeparator
            End Get
            Set(ByVal value As String)
                Me.m_valueSeparator = value
            End Set
        End Property
        Dim m_valueSeparator As String

#End Region


#Region " iControlCoreGallanex Implementation "

        ''' <summary>
        ''' Sets the "; " separator so Value can be read right after construction. The design-mode
        ''' branch loads the marker bitmaps, makes their fuchsia pixels transparent and hooks
        ''' MyPaint to Paint.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.ValueSeparator = "; "

            If Me.DesignMode Then

                imgNotEnabled = New Drawing.Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))
                imgNotVisible = New Drawing.Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))
                imgNotEnabled.MakeTransparent(Drawing.Color.Fuchsia)
                imgNotVisible.MakeTransparent(Drawing.Color.Fuchsia)
                Me.SetStyle(ControlStyles.UserPaint, True)
                AddHandler Me.Paint, AddressOf MyPaint
            End If

        End Sub

        Private Sub SetVisibleControls()

        End Sub

        ''' <summary>
        ''' Round trip: with items Red, Green and Blue, writing "Blue; Red" checks Red and Blue.
        ''' Reading back gives "Red; Blue", because CheckedItems follows item order, not the order
        ''' written.
        ''' </summary>
        Public Property Value() As String
            Get
                Return Me.GetCheckedItemsStringValue
            End Get
            Set(ByVal value As String)
                Me.SetCheckedItemsStringValue(value)
            End Set
        End Property


        <Browsable(False)> _
            Public Overloads Property HostFramework() As Act.Framework.ActFramework
            Get
                Return Me._HostFramework
            End Get
            Set(ByVal value As Act.Framework.ActFramework)
                Me._HostFramework = value
            End Set
        End Property

        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        <Browsable(True)> _
        <Category("ACT!")> _
        Public Property EntityName() As String
            Get
                Return Me._EntityName
            End Get
            Set(ByVal value As String)
                Me._EntityName = value
            End Set
        End Property

        <Browsable(True)> _
       Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
            Get
                Return Me._EntityDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
                Me._EntityDescriptor = value
            End Set
        End Property


        ''' <summary>
        ''' Stores the manager first, then refreshes only for a non-Nothing value, since RefreshUI
        ''' throws, and logs, when no manager is set.
        ''' </summary>
        <Browsable(False)> _
        Public Property EntityManager() As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return Me._EntityManager
            End Get
            Set(ByVal value As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                Me._EntityManager = value
                If value Is Nothing Then Exit Property
                RefreshUI(Nothing)
            End Set
        End Property

        ''' <summary>
        ''' Moves the CurrentItemChanged subscription from the old source to the new one. The
        ''' RemoveHandler just before AddHandler means assigning the same source twice still calls
        ''' EntityChanged only once per change.
        ''' </summary>
        <Browsable(False)> _
        Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
            Get
                Return Me._EntityBindingSource
            End Get
            Set(ByVal value As System.Windows.Forms.BindingSource)
                If Not Me._EntityBindingSource Is Nothing Then
                    RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                Me._EntityBindingSource = value
                If Not value Is Nothing Then
                    RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                ElseIf Not Me._EntityBindingSource Is Nothing Then
                    RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If

            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityList() As CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return Me._EntityList
            End Get
            Set(ByVal value As CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
                Me._EntityList = value
            End Set
        End Property

        ''' <summary>
        ''' Reads straight through to EntityDescriptor, so it throws NullReferenceException until
        ''' EntityDescriptor is assigned.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                Return EntityDescriptor.DisplayName
            End Get
        End Property
        <Browsable(False)> _
        Public Property EntityIcon() As System.Drawing.Icon
            Get
                Return Me._EntityIcon
            End Get
            Set(ByVal value As System.Drawing.Icon)
                Me._EntityIcon = value
            End Set
        End Property
        <Browsable(False)> _
        Public Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return Me._EntityBitMap
            End Get
            Set(ByVal value As System.Drawing.Bitmap)
                Me._EntityBitMap = value
            End Set
        End Property


        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As CustomEntities.CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As System.Drawing.Icon
        Private _EntityBitMap As System.Drawing.Bitmap
        Private _HostFramework As Act.Framework.ActFramework

        ''' <summary>
        ''' The alias that RefreshUI passes to GetFieldDescriptorByAlias; its prefix also decides
        ''' whether an unresolved field hides the control.
        ''' </summary>
        Private _ACTField As String = String.Empty
        <Category("ACT!")> _
        <Browsable(True)> _
        <Description("Set the ACT! field to bind to")> _
        <TypeConverter(GetType(ACTCustomTableFieldList))> _
        Public Property ACTField() As String
            Get
                Return Me._ACTField
            End Get
            Set(ByVal value As String)
                Me._ACTField = value
            End Set
        End Property

        Private _ACTSecurity As String = String.Empty

        <Category("ACT!")> _
        <Browsable(True)> _
     <Editor(GetType(_ComponentEditors.myFormPropertyEditor), _
     GetType(System.Drawing.Design.UITypeEditor))> _
        <Description("The users and/or teams which have privileges to this feild")> _
        Public Property ACTSecurity() As String
            Get
                Return Me._ACTSecurity
            End Get
            Set(ByVal value As String)
                Me._ACTSecurity = value
            End Set

        End Property
        ''' <summary>
        ''' Cache for RefreshUI. Once it is non-Nothing, RefreshUI returns at its first check, so
        ''' the lookup and SetACTAttributes are skipped. Setting it back to Nothing lets the next
        ''' refresh look it up again.
        ''' </summary>
        Private _ACTFieldDescriptor As CustomEntities.CustomEntityFieldDescriptor
        <Browsable(False)> _
        Public Property ACTFieldDescriptor() As CustomEntities.CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntities.CustomEntityFieldDescriptor)
                Me._ACTFieldDescriptor = value
            End Set
        End Property

        Private _ACTBindable As Boolean = True
        <Category("ACT!")> _
               <Browsable(False)> _
               <Description("Is this control bindable to an ACT! field ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return Me._ACTBindable
            End Get
            Set(ByVal value As Boolean)
                Me._ACTBindable = value
            End Set
        End Property


        Dim _ACTisRemovable As Boolean = True
        ''' <summary>
        ''' Typed String but backed by a Boolean, so the getter yields "True" or "False". The setter
        ''' converts the string to Boolean, and text that is not a Boolean raises
        ''' InvalidCastException.
        ''' </summary>
        <TypeConverter(GetType(DesignerTypeConverter))> _
        <DefaultValue(True)> _
        <Browsable(False)> _
            <Category("ACT!")> _
        <Description("Can the end-user remove this control from the form.")> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property

        ''' <summary>
        ''' Reads the same field as ACTFieldDescriptor; values assigned here are discarded.
        ''' </summary>
        <Browsable(False)> _
        Public Property FieldDescriptor() As CustomEntities.CustomEntityFieldDescriptor
            Get
                Return Me._ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntities.CustomEntityFieldDescriptor)

            End Set
        End Property

        ''' <summary>
        ''' These stay Nothing unless the design-mode branch of the constructor loads them; MyPaint
        ''' is attached to Paint only in that branch.
        ''' </summary>
        Dim imgNotEnabled As System.Drawing.Bitmap = Nothing
        Dim imgNotVisible As System.Drawing.Bitmap = Nothing

        Private _isEnabled As Boolean = True
        ''' <summary>
        ''' Drawing flag, separate from Control.Enabled. False copies the parent's back color, True
        ''' restores white, and Invalidate repaints.
        ''' </summary>
        <Browsable(False)> _
        Public Property isEnabled() As Boolean

            Get
                Return Me._isEnabled
            End Get
            Set(ByVal value As Boolean)
                Me._isEnabled = value
                If Not value Then
                    MyBase.BackColor = Me.Parent.BackColor
                Else
                    MyBase.BackColor = Drawing.Color.White
                End If
                MyBase.Invalidate()
            End Set
        End Property

        Private _isVisible As Boolean = True
        ''' <summary>
        ''' Only stores the flag and requests a repaint; it does not hide the list.
        ''' </summary>
        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return Me._isVisible
            End Get
            Set(ByVal value As Boolean)
                Me._isVisible = value
                MyBase.Invalidate()

            End Set
        End Property

        Private _tooltip As String = String.Empty

        <Category("Custom")> _
        <Browsable(True)> _
        Public Property Tooltip() As String
            Get
                Return Me._tooltip
            End Get
            Set(ByVal value As String)
                Me._tooltip = value
                MyBase.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Both markers are keyed on the inherited Enabled property, not on isEnabled or isVisible.
        ''' When Enabled is False, both are drawn at the same bottom-right spot of the clip
        ''' rectangle, with the blue one last.
        ''' </summary>
        Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
            If Not Me.Enabled Then
                e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
            End If

            If Not Me.Enabled Then
                e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
            End If
        End Sub


#End Region

#Region "Property Variables "
#End Region

#Region "Private Methods "

        Private Sub Me_Changed() _
             Handles Me.TextChanged
            Try

            Catch ex As System.Exception
                Throw (ex)
            End Try
        End Sub


        ''' <summary>
        ''' The sender argument is not read. The early exit makes the lookup effectively one-time:
        ''' later CurrentItemChanged events return at once while the cached descriptor remains set.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                If Not ACTFieldDescriptor Is Nothing Then Exit Sub

                ' This is thrown inside the Try, so a missing manager ends as a log entry naming
                ' ACTField rather than reaching the caller.
                If EntityManager Is Nothing Then Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)

                If Not ACTFieldDescriptor Is Nothing Then
                    SetAttributes.SetACTAttributes(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager)
                    SetVisibleControls()

                Else
                    ' Fields with the "ACTIVITY " or "TBL_ACTIVITY " prefix, trailing space
                    ' included, are left as they are when no descriptor is found; any other
                    ' unresolved field is disabled and hidden. And evaluates both StartsWith
                    ' calls, so a Nothing ACTField throws here and is logged.
                    If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If


            Catch ex As System.Exception
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
            End Try
        End Sub

        ''' <summary>
        ''' Handler for the binding source's CurrentItemChanged event; it routes every change
        ''' through RefreshUI.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            RefreshUI(sender)
        End Sub

        ''' <summary>
        ''' An empty ValueString unchecks every item. Otherwise each item is checked exactly when
        ''' its text appears anywhere in ValueString.
        ''' </summary>
        Public Sub SetCheckedItemsStringValue(ByVal ValueString As String)
            Try
                For i As Integer = 0 To Me.Items.Count - 1
                    If ValueString <> String.Empty Then
                        ' An empty item is forced unchecked because every string contains the
                        ' empty string, so Contains alone would check it.
                        If Not Me.Items(i) = String.Empty Then
                            ' Matching is by substring, not by separator: for "Red; Blue", an item
                            ' "Re" would also be checked.
                            Me.SetItemChecked(i, ValueString.Contains(Me.Items(i)))
                        Else
                            Me.SetItemChecked(i, False)
                        End If
                    Else
                        Me.SetItemChecked(i, False)
                    End If
                Next
            Catch ex As System.Exception
                LogError.Write(ex, "SetCheckedItemsStringValuevalue")

            End Try
        End Sub

        ''' <summary>
        ''' Returns String.Empty when nothing is checked or when building the string fails.
        ''' </summary>
        Public Function GetCheckedItemsStringValue() As String
            Try
                Dim CheckedStringBuilder As New System.Text.StringBuilder("")

                For i As Integer = 0 To Me.CheckedItems.Count - 1
                    CheckedStringBuilder.Append(Me.GetItemText(Me.CheckedItems(i))).Append(ValueSeparator)
                Next

                ' Remove the separator of the last item
                If CheckedStringBuilder.Length > 0 Then
                    ' Worked trace: Red and Blue checked with "; " gives "Red; Blue; " (length
                    ' 11). Removing 2 characters at index 9 leaves "Red; Blue". An empty separator
                    ' removes nothing.
                    CheckedStringBuilder.Remove(CheckedStringBuilder.Length - ValueSeparator.Length, ValueSeparator.Length)
                End If

                Return CheckedStringBuilder.ToString
            Catch ex As System.Exception
                ' A Nothing ValueSeparator makes the Length call throw; the error is logged and
                ' the method falls through to return String.Empty.
                LogError.Write(ex, "GetCheckedItemsStringValue")
            End Try
            Return String.Empty
        End Function
#End Region

#Region "Protected events"

#End Region


    End Class
End Namespace
