' A combo box that turns on Windows shell autocomplete for its text box and keeps a
' most-recently-used list of typed entries in the registry. When its window handle is created, it
' asks Windows for the combo's edit child window and passes the configured flags to
' SHAutoComplete. On that first handle creation it also loads registry values named url1, url2 and
' onward into Items. On validation, new non-empty text is added to Items and written back under
' the next free urlN name. The registry path and hive are settable properties, and they default to
' the typed-URL list of the current user.
#Region " Imports "

Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

#End Region

Friend Class ComboBoxURLGallanex

End Class

Namespace CustomControls

#Region " Interop "

#Region " Unmanaged Methods "

    ''' <summary>
    ''' Windows API entry points the combo box uses to find its edit child window and attach shell
    ''' autocomplete to it.
    ''' </summary>
    Friend Class UnManagedMethods

        ''' <summary>
        ''' Fills the ComboBoxInfo structure for the given combo window and returns False if it
        ''' fails; the caller must set cbSize first.
        ''' </summary>
        <DllImport("User32.dll", EntryPoint:="GetComboBoxInfo")> _
        Friend Shared Function GetComboBoxInfo(ByVal hwndCombo As IntPtr, ByRef info As ComboBoxInfo) As Boolean
        End Function

        ''' <summary>
        ''' The flags arrive as an IntPtr, so the caller converts the enum value through Integer
        ''' before passing it.
        ''' </summary>
        <DllImport("Shlwapi.dll", EntryPoint:="SHAutoComplete")> _
        Friend Shared Sub SHAutoComplete(ByVal hwnd As IntPtr, ByVal flags As IntPtr)
        End Sub

    End Class

#End Region

#End Region

Public Class ComboBoxURLGallanex
    Inherits ComboBox

#Region " Member Variables "

    ''' <summary>
    ''' A bitwise combination of AutoCompleteFlags that is read only in OnHandleCreated, so a change
    ''' made after the handle exists takes effect only when the handle is created again.
    ''' </summary>
    Private _flags As AutoCompleteFlags
    ''' <summary>
    ''' The subkey path below the chosen hive. An empty string makes GetMRUKey return Nothing, which
    ''' turns off both loading and saving.
    ''' </summary>
    Private _mruKey As String
    Private _mruKeyHive As MRUKeyHive
    ''' <summary>
    ''' Makes sure the registry list is read into Items only once, even if the window handle is
    ''' created again.
    ''' </summary>
    Private _mruFilled As Boolean

#End Region

#Region " Constructor "

    Public Sub New()
        _flags = AutoCompleteFlags.FileSystem Or AutoCompleteFlags.URLHistory Or AutoCompleteFlags.URLMRU
        _mruKey = "Software\Microsoft\Internet Explorer\TypedURLs"
        _mruKeyHive = MRUKeyHive.CurrentUser
    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Returns Nothing when the path is empty, when the hive matches no case, or when a read-only
    ''' open finds no key. Any key it returns must be closed by the caller.
    ''' </summary>
    Private Function GetMRUKey(ByVal writable As Boolean) As RegistryKey
        If _mruKey.Length = 0 Then
            Return Nothing
        Else
            Dim mruKey As RegistryKey = Nothing

            Select Case _mruKeyHive
                Case MRUKeyHive.CurrentUser
                    ' For reading, OpenSubKey returns Nothing when the key is missing, and callers
                    ' treat that as having no list. For writing, the key is created if missing.
                    mruKey = If(writable, Registry.CurrentUser.CreateSubKey(_mruKey), Registry.CurrentUser.OpenSubKey(_mruKey, False))
                Case MRUKeyHive.LocalMachine
                    mruKey = If(writable, Registry.LocalMachine.CreateSubKey(_mruKey), Registry.LocalMachine.OpenSubKey(_mruKey, False))
            End Select

            Return mruKey
        End If
    End Function

    Private Sub TraceIgnoredError(ByVal e As Exception)
        Trace.WriteLine(e.Message)
        Trace.WriteLine(e.StackTrace)
    End Sub

    ''' <summary>
    ''' Reads url1, url2 and onward until the first missing name, adding each value that is not
    ''' already in Items. With url1, url2 and url4 stored, only the first two are loaded.
    ''' </summary>
    Private Sub MRUFill()
        If Me.DesignMode Then Exit Sub

        Dim mruKey As RegistryKey = Nothing

        Try
            Dim i As Integer = 1
            Dim urlKeyFormat As String = "url{0}"
            Dim entry As Object
            ' The loop ends only when GetValue hands back this very object, which it does for a
            ' missing value name, so the comparison is by reference.
            Dim defaultValue As Object = String.Empty

            mruKey = GetMRUKey(False)

            If Not (mruKey Is Nothing) Then
                entry = mruKey.GetValue(String.Format(urlKeyFormat, i), defaultValue)

                While entry IsNot defaultValue
                    ' Skips values already in Items, such as ones added in the designer or
                    ' repeated in the registry.
                    If Me.Items.IndexOf(entry) = -1 Then Me.Items.Add(entry)
                    i += 1
                    entry = mruKey.GetValue(String.Format(urlKeyFormat, i), defaultValue)
                End While
            End If
        Catch e As Exception
            ' Registry errors such as denied access are written to the trace and otherwise
            ' ignored, and any entries read before the failure stay in the list.
            TraceIgnoredError(e)
        Finally
            ' Closes the key on both the normal path and the error path.
            If Not (mruKey Is Nothing) Then
                mruKey.Close()
            End If
        End Try
    End Sub

#End Region

#Region " Properties "

    <Description("Gets or sets the auto complete flags")> _
    Public Property Flags() As AutoCompleteFlags
        Get
            Return _flags
        End Get
        Set(ByVal value As AutoCompleteFlags)
            _flags = value
        End Set
    End Property

    <Description("The registry key name where the combo box maintains MRU list")> _
    Public Property MRUKey() As String
        Get
            Return _mruKey
        End Get
        Set(ByVal value As String)
            _mruKey = value
        End Set
    End Property

    <Description("The registry hive where the combo box maintains MRU list")> _
    Public Property MRUKeyHive() As MRUKeyHive
        Get
            Return _mruKeyHive
        End Get
        Set(ByVal value As MRUKeyHive)
            _mruKeyHive = value
        End Set
    End Property

#End Region

#Region " Overridden Methods "

    Protected Overrides Sub OnValidated(ByVal e As System.EventArgs)
        If Me.DesignMode Then Exit Sub

        ' Only text that is not empty and not already in Items is stored, so each entry is saved
        ' at most once per list.
        If Me.Text.Length <> 0 AndAlso Me.Items.IndexOf(Me.Text) = -1 Then
            Me.Items.Add(Me.Text)

            Dim mruKey As RegistryKey = Nothing

            Try
                ' Opens the key for writing and creates it if it does not exist.
                mruKey = GetMRUKey(True)

                If Not (mruKey Is Nothing) Then
                    ' The text gets the first free number, so loading, which stops at the first
                    ' gap, reads it back. With url1 to url3 stored, it is stored as url4.
                    Dim n As Integer = 1
                    While mruKey.GetValue(String.Format("url{0}", n)) IsNot Nothing
                        n += 1
                    End While
                    mruKey.SetValue(String.Format("url{0}", n), Me.Text)
                End If
            Catch ex As Exception
                TraceIgnoredError(ex)
            Finally
                If Not (mruKey Is Nothing) Then
                    mruKey.Close()
                End If
            End Try
        End If

        MyBase.OnValidated(e)
    End Sub

    Protected Overrides Sub OnHandleCreated(ByVal e As System.EventArgs)
        ' The base call comes first so that the handle exists before Handle is passed to
        ' GetComboBoxInfo.
        MyBase.OnHandleCreated(e)

        If Me.DesignMode Then Exit Sub

        Dim info As New ComboBoxInfo

        ' GetComboBoxInfo uses cbSize to know the size of the structure it is filling, so it must
        ' be set before the call.
        info.cbSize = Marshal.SizeOf(info)

        If UnManagedMethods.GetComboBoxInfo(Me.Handle, info) Then
            ' Autocomplete is attached to hwndEdit, the text box inside the combo, rather than to
            ' the combo window itself.
            UnManagedMethods.SHAutoComplete(info.hwndEdit, CType(CInt(_flags), IntPtr))
        End If

        If Not _mruFilled Then
            MRUFill()
            _mruFilled = True
        End If
    End Sub

#End Region

End Class

End Namespace
