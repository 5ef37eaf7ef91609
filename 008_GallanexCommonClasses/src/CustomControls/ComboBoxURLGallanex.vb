' A combo box that turns on shell autocomplete for its edit part and keeps a list of typed entries
' in the registry. When the handle is created, GetComboBoxInfo finds the edit window,
' SHAutoComplete is applied to it with the current flags, and the registry values url1, url2 and
' onward are loaded into Items once. On validation, new non-empty text is added to Items and
' written to the first unused urlN value. Registry errors are traced and otherwise ignored, and in
' design mode neither the registry nor the native calls are used.
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Gallanex.Common.Classes.CustomControls
Namespace CustomControls
   Public Class ComboBoxURLGallanex
      Inherits ComboBox
      ''' <summary>
      ''' The flags are read only in OnHandleCreated, so a change to Flags takes effect only when
      ''' the handle is next created.
      ''' </summary>
      Private _flags As AutoCompleteFlags = AutoCompleteFlags.FileSystem Or AutoCompleteFlags.URLHistory Or AutoCompleteFlags.URLMRU

      Private _mruKey As String = "Software\Microsoft\Internet Explorer\TypedURLs"
      Private _mruKeyHive As MRUKeyHive = MRUKeyHive.CurrentUser
      ''' <summary>
      ''' Makes the registry load happen once even if the handle is created again.
      ''' </summary>
      Private _mruFilled As Boolean = False

      ''' <summary>
      ''' A writable request uses CreateSubKey, which creates a missing key, while a read-only
      ''' request returns Nothing for a missing key. An empty key name or any other hive value also
      ''' gives Nothing, and the caller must close any key it gets.
      ''' </summary>
      Private Function GetMRUKey(ByVal writable As Boolean) As RegistryKey
         If _mruKey.Length = 0 Then
            Return Nothing
         End If

         Dim _mruRegistryKey As RegistryKey = Nothing
         Select Case _mruKeyHive
            Case MRUKeyHive.LocalMachine
               _mruRegistryKey = If(writable, Registry.LocalMachine.CreateSubKey(_mruKey), Registry.LocalMachine.OpenSubKey(_mruKey, False))
            Case MRUKeyHive.CurrentUser
               _mruRegistryKey = If(writable, Registry.CurrentUser.CreateSubKey(_mruKey), Registry.CurrentUser.OpenSubKey(_mruKey, False))
         End Select
         Return _mruRegistryKey
      End Function

      Private Sub TraceIgnoredError(ByVal e As Exception)
         Trace.WriteLine(e.Message)
         Trace.WriteLine(e.StackTrace)
      End Sub

      Private Sub MRUFill()
         If DesignMode Then
            Return
         End If
         Dim mruKey As RegistryKey = Nothing
         Try
            Dim count As Integer = 1
            Dim keyFormat As String = "url{0}"
            ' GetValue hands back this same object when a name is absent, so the reference test
            ' ends the loop at the first gap. For example, url1, url2 and url4 load only two
            ' entries.
            Dim emptyValue As Object = String.Empty
            Dim value As Object = Nothing

            mruKey = GetMRUKey(False)
            If Not mruKey Is Nothing Then
               While (InlineAssignHelper(value, mruKey.GetValue(String.Format(keyFormat, count), emptyValue)) IsNot emptyValue)
                  ' Entries already in Items are skipped, so a repeated value appears once.
                  If Items.IndexOf(value) = -1 Then Items.Add(value)
                  count += 1
               End While
            End If
         Catch ex As Exception
            ' A failure such as denied access leaves whatever was loaded and the control keeps
            ' working.
            TraceIgnoredError(ex)
         Finally
            If Not mruKey Is Nothing Then
               mruKey.Close()
            End If
         End Try
      End Sub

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


      Protected Overrides Sub OnValidated(ByVal e As System.EventArgs)
         If DesignMode Then
            Return
         End If

         ' Only non-empty text that is not already listed is added and saved.
         If Text.Length <> 0 AndAlso Items.IndexOf(Text) = -1 Then
            Items.Add(Text)

            Dim mruKey As RegistryKey = Nothing
            Try
               mruKey = GetMRUKey(True)
               If Not mruKey Is Nothing Then
                  ' The first free number is taken, so loading, which stops at the first gap,
                  ' reads it back. For example, url1 to url3 already stored gives url4.
                  Dim n As Integer = 1
                  While mruKey.GetValue(String.Format("url{0}", n)) IsNot Nothing
                     n += 1
                  End While
                  mruKey.SetValue(String.Format("url{0}", n), Text)
               End If
            Catch ex As Exception
               TraceIgnoredError(ex)
            Finally
               If Not mruKey Is Nothing Then
                  mruKey.Close()
               End If
            End Try
         End If

         ' The base call comes last, so Validated handlers see the text already in Items.
         MyBase.OnValidated(e)
      End Sub
      Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
         ' The base runs first so that Handle is valid for the native call.
         MyBase.OnHandleCreated(e)

         If DesignMode Then
            Return
         End If
         'Declare a ComboBoxInfo structure and initialize its size field

         Dim tCBInfo As New ComboBoxInfo()
         ' GetComboBoxInfo needs cbSize set to the structure size before the call.
         tCBInfo.cbSize = Marshal.SizeOf(tCBInfo)

         'Get the state of the ComboBox

         If UnManagedMethods.GetComboBoxInfo(Me.Handle, tCBInfo) Then

            'Enable autocomplete on the edit part

            UnManagedMethods.SHAutoComplete(tCBInfo.hwndEdit, New IntPtr(CInt(_flags)))

         End If
         ' The list is loaded after autocomplete is set up, and only outside design mode.
         If Not _mruFilled Then
            MRUFill()
            _mruFilled = True
         End If
      End Sub
      ''' <summary>
      ''' Stores and returns the value so the loop condition can both keep and test each read.
      ''' </summary>
      Private Shared Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
         target = value
         Return value
      End Function

   End Class
   ''' <summary>
   ''' ComboBoxInfo is passed ByRef so that GetComboBoxInfo fills in hwndEdit.
   ''' </summary>
   Friend Class UnManagedMethods

      Friend Declare Function GetComboBoxInfo Lib "User32.dll" (ByVal hwndCombo As IntPtr, ByRef info As ComboBoxInfo) As Boolean

      ''' <summary>
      ''' The flags are passed as a pointer-sized value.
      ''' </summary>
      Friend Declare Sub SHAutoComplete Lib "Shlwapi.dll" (ByVal hwnd As IntPtr, ByVal flags As IntPtr)

   End Class

End Namespace
