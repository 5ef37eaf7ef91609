Imports System.Runtime.InteropServices

Namespace CustomControls
    ''' <summary>The Win32 COMBOBOXINFO that GetComboBoxInfo fills: the windows a combo box is made of.</summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Structure ComboBoxInfo
        Public cbSize As Integer
        Public rcItemLeft As Integer
        Public rcItemTop As Integer
        Public rcItemRight As Integer
        Public rcItemBottom As Integer
        Public rcButtonLeft As Integer
        Public rcButtonTop As Integer
        Public rcButtonRight As Integer
        Public rcButtonBottom As Integer
        Public stateButton As Integer
        Public hwndCombo As IntPtr
        Public hwndEdit As IntPtr
        Public hwndList As IntPtr
    End Structure
End Namespace
