' Extends the WinForms ComboBox so its edit box gets shell autocompletion, and its item list is
' loaded from and added to a most-recently-used list in the registry. When the window handle is
' created, the inner edit window is found through GetComboBoxInfo and passed to SHAutoComplete
' with the current flags. MRUFill then loads the stored urlN values once. Each time the control is
' validated with new, non-empty text, the text is added to the items and written to the registry
' under the first unused urlN name. GetMRUKey resolves the configured hive and key for both
' reading and writing, and registry errors are only traced.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Namespace CustomControls
''' <summary>
''' Custom combo box control with auto completion and MRU maintenance 
''' like what normal browser does.
''' </summary>
Public Class ComboBoxURLGallanex
    Inherits ComboBox


    ''' <summary>
    ''' Passed to SHAutoComplete when the handle is created, so a change made afterwards takes
    ''' effect only when a handle is created again.
    ''' </summary>
    Private _flags As AutoCompleteFlags = AutoCompleteFlags.URLHistory Or AutoCompleteFlags.URLMRU Or AutoCompleteFlags.FileSystem

    ''' <summary>
    ''' Gets or sets the auto complete flags
    ''' </summary>
    <Description("Gets or sets the auto complete flags")> _
    Public Property Flags() As AutoCompleteFlags
        Get
            Return _flags
        End Get
        Set(ByVal value As AutoCompleteFlags)
            _flags = value
        End Set
    End Property

    ''' <summary>
    ''' Subkey path relative to the hive chosen by MRUKeyHive; the values stored under it are named
    ''' url1, url2 and so on.
    ''' </summary>
    Private _mruKey As String = "Software\Microsoft\Internet Explorer\TypedURLs"
    ''' <summary>
    ''' Set after the first fill, so a recreated handle does not load the list again.
    ''' </summary>
    Private _mruFilled As Boolean = False

    ''' <summary>
    ''' The registry key name where the combo box maintains MRU list
    ''' </summary>
    <Description("The registry key name where the combo box maintains MRU list")> _
    Public Property MRUKey() As String
        Get
            Return _mruKey
        End Get
        Set(ByVal value As String)
            _mruKey = value
        End Set
    End Property

    Private _mruKeyHive As MRUKeyHive = MRUKeyHive.CurrentUser

    ''' <summary>
    ''' The registry hive where the combo box maintains MRU list
    ''' </summary>
    <Description("The registry hive where the combo box maintains MRU list")> _
    Public Property MRUKeyHive() As MRUKeyHive
        Get
            Return _mruKeyHive
        End Get
        Set(ByVal value As MRUKeyHive)
            _mruKeyHive = value
        End Set
    End Property


    ''' <summary>
    ''' A writable request uses CreateSubKey, which creates the key if it is missing; a read request
    ''' uses OpenSubKey, which returns Nothing for a missing key. An empty key name, or a hive other
    ''' than the two handled, also yields Nothing, and callers then skip their registry work.
    ''' </summary>
    Private Function GetMRUKey(ByVal writable As Boolean) As RegistryKey
        If _mruKey.Length = 0 Then
            Return Nothing
        End If

        Dim result As RegistryKey = Nothing
        Select Case _mruKeyHive
            Case MRUKeyHive.LocalMachine
                If writable Then
                    result = Registry.LocalMachine.CreateSubKey(_mruKey)
                Else
                    result = Registry.LocalMachine.OpenSubKey(_mruKey, False)
                End If
            Case MRUKeyHive.CurrentUser
                If writable Then
                    result = Registry.CurrentUser.CreateSubKey(_mruKey)
                Else
                    result = Registry.CurrentUser.OpenSubKey(_mruKey, False)
                End If
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Writes the message and stack trace to the trace listeners, so a registry error never stops
    ''' the control.
    ''' </summary>
    Private Sub TraceIgnoredError(ByVal e As Exception)
        ' Ignore errors here
        Trace.WriteLine(e.Message)
        Trace.WriteLine(e.StackTrace)
    End Sub

    Private Sub MRUFill()
        If DesignMode Then
            Return
        End If

        Dim key As RegistryKey = Nothing

        Try
            Dim i As Integer = 1
            Dim urlFormat As String = "url{0}"
            Dim defValue As Object = String.Empty
            Dim url As Object = Nothing

            key = GetMRUKey(False)

            If key IsNot Nothing Then
                ' GetValue returns the defValue object itself when the name is absent, so this
                ' reference test ends the loop at the first missing number; with url1, url2 and
                ' url4 stored, only the first two are read.
                While (InlineAssignHelper(url, key.GetValue(String.Format(urlFormat, i), defValue))) IsNot defValue
                    ' An entry already in Items is skipped, but the counter still advances to the
                    ' next name.
                    If Items.IndexOf(url) = -1 Then
                        Items.Add(url)
                    End If
                    i += 1
                End While
            End If
        Catch errGetMRUData As Exception
            ' Ignore errors here
            TraceIgnoredError(errGetMRUData)
        Finally
            If key IsNot Nothing Then
                key.Close()
            End If
        End Try
    End Sub

    Protected Overrides Sub OnValidated(ByVal e As EventArgs)
        If DesignMode Then
            Return
        End If

        ' Only text that is new and non-empty is stored, so choosing an existing entry writes
        ' nothing to the registry.
        If Me.Text.Length <> 0 AndAlso Items.IndexOf(Text) = -1 Then
            Items.Add(Text)

            Dim key As RegistryKey = Nothing

            Try
                key = GetMRUKey(True)

                If key IsNot Nothing Then
                    ' The new entry gets the first free number, so loading, which stops at the
                    ' first gap, reads it back. With url1 to url3 stored, it is saved as "url4".
                    Dim n As Integer = 1
                    While key.GetValue(String.Format("url{0}", n)) IsNot Nothing
                        n += 1
                    End While
                    key.SetValue(String.Format("url{0}", n), Text)
                End If
            Catch errSetMRUData As Exception
                ' Ignore errors here
                TraceIgnoredError(errSetMRUData)
            Finally
                If key IsNot Nothing Then
                    key.Close()
                End If
            End Try
        End If

        MyBase.OnValidated(e)
    End Sub

    Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
        ' Call base method first
        MyBase.OnHandleCreated(e)

        ' Check design mode
        If DesignMode Then
            Return
        End If
        Dim cbInfo As New ComboBoxInfo()
        ' The structure size must be set before the call, because the Win32 API uses it to
        ' identify the structure.
        cbInfo.cbSize = Marshal.SizeOf(cbInfo)

        If UnManagedMethods.GetComboBoxInfo(Handle, cbInfo) Then
            ' Autocompletion is attached to the inner edit window rather than to the combo box
            ' window itself.
            UnManagedMethods.SHAutoComplete(cbInfo.hwndEdit, CType(CInt(_flags), IntPtr))
        End If

        If Not _mruFilled Then
            MRUFill()
            _mruFilled = True
        End If
    End Sub

    ''' <summary>
    ''' Stores value in target and returns it, so the loop in MRUFill can assign and test a value in
    ''' one expression.
    ''' </summary>
    Private Shared Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function
End Class

''' <summary>
''' Class for methods
''' </summary>
Friend Class UnManagedMethods
    ''' <summary>
    ''' The body is empty because the call goes to the native function named in the attribute.
    ''' </summary>
    <DllImport("User32.dll")> _
    Friend Shared Function GetComboBoxInfo(ByVal hwndCombo As IntPtr, ByRef info As ComboBoxInfo) As Boolean

    End Function

    <DllImport("Shlwapi.dll")> _
    Friend Shared Sub SHAutoComplete(ByVal hwnd As IntPtr, ByVal flags As IntPtr)

    End Sub
End Class
End Namespace
