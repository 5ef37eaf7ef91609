' Holds design-time binding settings for a custom-entity field control, declares thin control
' subclasses, and implements a combo box that adds shell autocomplete and a registry-backed
' recent-entries list. ACTBase only stores values; its one active setter, EntityBindingSource,
' moves a CurrentItemChanged handler from the old source to the new one. In ComboBoxURLGallanex,
' OnHandleCreated finds the native edit box and applies the autocomplete flags, then loads the
' registry values url1, url2, … into Items once. OnValidated adds new text to Items and writes it
' to the first free urlN value. Registry and native calls are skipped in design mode.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports Act.Framework.CustomEntities
Imports Act.Shared.Collections
Imports System.ComponentModel.Design
Imports System.Runtime.InteropServices
Imports Janus.Windows.EditControls
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraSpellChecker

Namespace CustomControls


    ''' <summary>
    ''' Uses the TextBox toolbox icon. Every property here only stores its value, so setting one has
    ''' no effect on the others.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.TextBox))>
    Public Class ACTBase

#Region "publics"

        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName As String
            Get
                ' Fixed at "Text" whatever the other settings are.
                Return "Text"
            End Get
        End Property

        Private _EntityName As String = String.Empty
        <Browsable(True)>
        <Category("ACT!")>
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property


        Private _EntityDescriptor As CustomEntityDescriptor
        <Browsable(True)>
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        <Browsable(False)>
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                If Not value Is Nothing Then
                End If
            End Set
        End Property

        Private _EntityBindingSource As BindingSource
        <Browsable(False)>
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                ' Detaches from the old source before replacing it, so a source that is swapped
                ' out no longer calls EntityChanged. Removing with a new delegate works because
                ' delegates compare equal when they have the same target and method.
                If (Not _EntityBindingSource Is Nothing) Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, New System.EventHandler(AddressOf EntityChanged)
                End If
                _EntityBindingSource = value
                If Not value Is Nothing Then
                    ' Removing before adding keeps the handler attached only once when the same
                    ' source is assigned again.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, New System.EventHandler(AddressOf EntityChanged)
                    AddHandler _EntityBindingSource.CurrentItemChanged, New System.EventHandler(AddressOf EntityChanged)
                Else
                    If (Not _EntityBindingSource Is Nothing) Then
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, New System.EventHandler(AddressOf EntityChanged)
                    End If
                End If
            End Set
        End Property

        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        <Browsable(False)>
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Throws NullReferenceException if EntityDescriptor has not been set.
                Return EntityDescriptor.DisplayName
            End Get
        End Property


        Private _EntityIcon As Icon
        <Browsable(False)>
        Public Property EntityIcon() As Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal Value As Icon)
                _EntityIcon = Value
            End Set
        End Property

        Private _EntityBitMap As Bitmap
        <Browsable(False)>
        Public Property EntityBitMap() As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal Value As Bitmap)
                _EntityBitMap = Value
            End Set
        End Property

        Private _ACTField As String = String.Empty
        <Category("ACT!")>
        <Browsable(True)>
        <Description("Set the ACT! field to bind to")>
        <TypeConverter(GetType(ACTCustomTableFieldList))>
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property

        Private _ACTSecurity As String = String.Empty
        <Category("ACT!")>
        <Browsable(True)>
        <Description("The users and/or teams which have privileges to this feild")>
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))>
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal Value As String)
                _ACTSecurity = Value
            End Set
        End Property


#End Region

#Region "Private"

        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        <Browsable(False)>
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' The initial value matches the DefaultValue attribute, so the designer writes this
        ''' property only when it has been changed.
        ''' </summary>
        Private _SpellCheckMode As SpellCheckMode = SpellCheckMode.AsYouType
        <Category("Custom")>
        <DefaultValue(SpellCheckMode.AsYouType)>
        <Browsable(True)>
        Public Property SpellCheckMode() As SpellCheckMode
            Get
                Return _SpellCheckMode
            End Get
            Set(value As SpellCheckMode)
                _SpellCheckMode = value
            End Set
        End Property

        Private _ACTBindable As Boolean = True
        <Browsable(False)>
        <Description("Is this control bindable to an ACT! field ")>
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
        ''' Reads the same field as ACTFieldDescriptor and ignores assignments, so set the value
        ''' through ACTFieldDescriptor.
        ''' </summary>
        <Browsable(False)>
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal Value As CustomEntityFieldDescriptor)
            End Set
        End Property

#End Region


#Region "Shadows"


        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        <Browsable(False)>
        Public Property isEnabled As Boolean = True
        <Browsable(False)>
        Public Property isVisible As Boolean = True

        <Browsable(True)>
        <Category("Custom")>
        Public Property Tooltip As String = String.Empty


#End Region


#Region "Events"

        ''' <summary>
        ''' Called on CurrentItemChanged of whichever source EntityBindingSource holds.
        ''' </summary>
        Private Sub EntityChanged(sender As Object, e As EventArgs)

        End Sub

#End Region


    End Class


    Partial Public Class DateTimePickerRangeCustom

        ''' <summary>
        ''' Only calls the base constructor; the rest of the class is declared elsewhere as a
        ''' partial type.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

    End Class


    Partial Public Class DateTimePickerRange

        Public Sub New()
            MyBase.New()
        End Sub

    End Class

    ''' <summary>
    ''' Adds no members and behaves exactly like the framework DateTimePicker.
    ''' </summary>
    Public Class DateTimePickerMicroSoft
        Inherits System.Windows.Forms.DateTimePicker

    End Class

    ''' <summary>
    ''' Adds no members to usrAppointmentRecurrencePattern.
    ''' </summary>
    Public Class usrRecurrencePattern
        Inherits usrAppointmentRecurrencePattern

    End Class

#Region "ComboBoxURL"

    Public Class ComboBoxURLGallanex
        Inherits ComboBox

        ''' <summary>
        ''' Applied only in OnHandleCreated, so a later change takes effect only after the handle is
        ''' recreated.
        ''' </summary>
        Private _flags As AutoCompleteFlags = AutoCompleteFlags.FileSystem Or AutoCompleteFlags.URLHistory Or AutoCompleteFlags.URLMRU
        ''' <summary>
        ''' Gets or sets the auto complete flags
        ''' </summary>
        <Description("Gets or sets the auto complete flags")>
        Public Property Flags() As AutoCompleteFlags
            Get
                Return _flags
            End Get
            Set(ByVal value As AutoCompleteFlags)
                _flags = value
            End Set
        End Property

        ''' <summary>
        ''' Both reading and writing use this path, but items are loaded only once. Changing it
        ''' after the first load affects writes and does not reload the list.
        ''' </summary>
        Private _mruKey As String = "Software\Microsoft\Internet Explorer\TypedURLs"
        ''' <summary>
        ''' The registry key name where the combo box maintains MRU list
        ''' </summary>
        <Description("The registry key name where the combo box maintains MRU list")>
        Public Property MRUKey() As String
            Get
                Return _mruKey
            End Get
            Set(ByVal value As String)
                _mruKey = value
            End Set
        End Property

        ''' <summary>
        ''' OnHandleCreated runs again whenever the handle is recreated; this flag stops a second
        ''' registry load from duplicating the items.
        ''' </summary>
        Private _mruFilled As Boolean = False

        Private _mruKeyHive As MRUKeyHive = MRUKeyHive.CurrentUser
        ''' <summary>
        ''' The registry hive where the combo box maintains MRU list
        ''' </summary>
        <Description("The registry hive where the combo box maintains MRU list")>
        Public Property MRUKeyHive() As MRUKeyHive
            Get
                Return _mruKeyHive
            End Get
            Set(ByVal value As MRUKeyHive)
                _mruKeyHive = value
            End Set
        End Property

        ''' <summary>
        ''' Returns Nothing for an empty key name or an unknown hive. A writable request uses
        ''' CreateSubKey, which creates a missing key. A read-only request returns Nothing if the
        ''' key is missing. The caller must close the returned key.
        ''' </summary>
        Private Function GetMRUKey(ByVal writable As Boolean) As Microsoft.Win32.RegistryKey
            If _mruKey.Length = 0 Then
                Return Nothing
            End If
            Dim key As Microsoft.Win32.RegistryKey = Nothing
            Select Case _mruKeyHive
                Case MRUKeyHive.CurrentUser
                    key = If(writable, Microsoft.Win32.Registry.CurrentUser.CreateSubKey(_mruKey), Microsoft.Win32.Registry.CurrentUser.OpenSubKey(_mruKey, False))
                Case MRUKeyHive.LocalMachine
                    key = If(writable, Microsoft.Win32.Registry.LocalMachine.CreateSubKey(_mruKey), Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_mruKey, False))
            End Select
            Return key
        End Function
        ''' <summary>
        ''' Sends the message and stack trace to the Trace listeners; the exception itself is
        ''' swallowed.
        ''' </summary>
        Private Sub TraceIgnoredError(ByVal e As Exception)
            Trace.WriteLine(e.Message)
            Trace.WriteLine(e.StackTrace)
        End Sub

        Private Sub MRUFill()
            ' Keeps the designer from reading the registry and filling Items with design-time
            ' data.
            If Me.DesignMode Then
                Return
            End If
            Dim key As Microsoft.Win32.RegistryKey = Nothing
            Try
                Dim index As Integer = 1
                Const KEY_FORMAT As String = "url{0}"
                Dim defaultVal As [Object] = [String].Empty
                Dim value As [Object] = Nothing
                key = GetMRUKey(False)
                If key IsNot Nothing Then
                    ' GetValue returns the defaultVal instance when a name is missing, and IsNot
                    ' compares references, so the loop ends at the first missing number. With
                    ' url1, url2 and url4 stored, only two items load.
                    While (InlineAssignHelper(value, key.GetValue(String.Format(KEY_FORMAT, index), defaultVal))) IsNot defaultVal
                        Me.Items.Add(value)
                        index += 1
                    End While
                End If
            Catch ex As Exception
                ' A failure such as denied registry access keeps the items already added and is
                ' otherwise ignored.
                TraceIgnoredError(ex)
            Finally
                If key IsNot Nothing Then
                    ' Releases the registry handle on both success and failure.
                    key.Close()
                End If
            End Try
        End Sub

        Protected Overrides Sub OnValidated(ByVal e As EventArgs)
            If Me.DesignMode Then
                Return
            End If
            ' Empty text is never recorded. Text already in Items, matched by exact string
            ' equality, is neither added again nor written to the registry.
            If Me.Text.Length <> 0 Then
                If Me.Items.IndexOf(Me.Text) = -1 Then
                    Me.Items.Add(Me.Text)

                    Dim key As Microsoft.Win32.RegistryKey = Nothing
                    Try
                        ' Opens the key writable, creating it if it does not exist yet.
                        key = GetMRUKey(True)
                        If key IsNot Nothing Then
                            ' The text takes the first free number, so MRUFill, which stops at
                            ' the first gap, reads it back. With url1 to url3 stored, it is "url4".
                            Dim n As Integer = 1
                            While key.GetValue(String.Format("url{0}", n)) IsNot Nothing
                                n += 1
                            End While
                            key.SetValue(String.Format("url{0}", n), Me.Text)
                        End If
                    Catch ex As Exception
                        TraceIgnoredError(ex)
                    Finally
                        If key IsNot Nothing Then
                            key.Close()
                        End If
                    End Try
                End If
            End If
            ' The base call comes last, so Validated handlers see the list already updated.
            MyBase.OnValidated(e)
        End Sub

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            ' Runs the base first so the handle exists and HandleCreated has been raised before
            ' the native calls.
            MyBase.OnHandleCreated(e)
            If Me.DesignMode Then
                Return
            End If
            Dim info As New ComboBoxInfo()
            ' GetComboBoxInfo reads cbSize to check the structure, so it must equal the marshalled
            ' size before the call.
            info.cbSize = Marshal.SizeOf(info)
            ' If the call fails, autocomplete is not applied, but the recent-entries list is still
            ' loaded.
            If UnManagedMethods.GetComboBoxInfo(Me.Handle, info) Then
                ' Autocomplete attaches to the edit box inside the combo, not to the combo itself.
                ' The flags go through Integer to IntPtr to match the declared parameter.
                UnManagedMethods.SHAutoComplete(info.hwndEdit, CType(CInt(_flags), IntPtr))
            End If
            If Not _mruFilled Then
                Me.MRUFill()
                _mruFilled = True
            End If
        End Sub

        ''' <summary>
        ''' Lets the MRUFill loop store GetValue's result and test it in the same expression.
        ''' </summary>
        Private Shared Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
            target = value
            Return value
        End Function
    End Class

#End Region

End Namespace

Namespace CustomControls

    ''' <summary>
    ''' Declares the native calls. ComboBoxInfo is passed ByRef so the native function can fill it
    ''' in.
    ''' </summary>
    Friend Class UnManagedMethods
        <DllImport("User32.dll")>
        Friend Shared Function GetComboBoxInfo(ByVal hwndCombo As IntPtr, ByRef info As ComboBoxInfo) As Boolean
        End Function

        ''' <summary>
        ''' Declared as a Sub, so the native result is discarded and a failure is not reported.
        ''' </summary>
        <DllImport("Shlwapi.dll")>
        Friend Shared Sub SHAutoComplete(ByVal hwnd As IntPtr, ByVal flags As IntPtr)
        End Sub
    End Class

End Namespace
