' Lists the machine's printers by calling the Windows spooler through platform invoke and turning
' the native records into simple PrinterInfo objects. InstalledPrinters picks the enumeration
' level by platform, then calls EnumInfo4 or EnumInfo5. Both share one routine that sizes a native
' buffer, fills it, copies each fixed-size record into a managed object and frees the buffer. On
' NT-family systems the default printer is found by comparing names with GetDefPrinter, and
' elsewhere by an attribute bit. The file also holds folder-name constants for the template
' categories.
Imports System.Text
Imports System.Runtime.InteropServices
#Region "PrinterInfo class"

Public Class TemplateFoldersNames
    Public Const CalendarView As String = "CalendarTemplates"
    Public Const OpportunityView As String = "OpportunityTemplates"
    Public Const Email As String = "EmailTemplates"
    Public Const Activity As String = "ActivityTemplates"
    Public Const CustomView As String = "CustomViewTemplates"
End Class

Public Class PrinterInfo
    Sub New()
    End Sub
    Public Name As String
    Public IsDefault As Boolean
    Public IsNetwork As Boolean

    ''' <summary>
    ''' Each read enumerates the spooler again and returns a new array, so callers that use the list
    ''' repeatedly should keep the result.
    ''' </summary>
    Shared ReadOnly Property InstalledPrinters() As PrinterInfo()
        Get
            Dim alPrinters As New ArrayList
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then

                ' Level 4 records carry no default flag, so the default is matched by name.
                ' Object.Equals tolerates Nothing on either side.
                Dim defPrinter As String = PrinterApi.GetDefPrinter()

                Dim aPrinters As PrinterApi.PRINTER_INFO_4() = PrinterApi.EnumInfo4(PrinterApi.PRINTER_ENUM_LOCAL Or PrinterApi.PRINTER_ENUM_CONNECTIONS)
                For Each pInfo As PrinterApi.PRINTER_INFO_4 In aPrinters
                    Dim pi As New PrinterInfo
                    pi.Name = pInfo.PrinterName
                    pi.IsDefault = (Object.Equals(pInfo.PrinterName, defPrinter))
                    ' A printer counts as network when bit &H10 is set. For example, Attributes
                    ' &H18 And &H10 gives &H10, which is above zero.
                    pi.IsNetwork = ((pInfo.Attributes And PrinterApi.PRINTER_ATTRIBUTE_NETWORK) > 0)
                    alPrinters.Add(pi)
                Next
            Else

                ' This branch asks for local printers only, so connected network printers are not
                ' listed on non-NT platforms.
                Dim aPrinters As PrinterApi.PRINTER_INFO_5() = PrinterApi.EnumInfo5(PrinterApi.PRINTER_ENUM_LOCAL)
                For Each pInfo As PrinterApi.PRINTER_INFO_5 In aPrinters
                    Dim pi As New PrinterInfo
                    pi.Name = pInfo.PrinterName
                    pi.IsDefault = ((pInfo.Attributes And PrinterApi.PRINTER_ATTRIBUTE_DEFAULT) > 0)
                    pi.IsNetwork = ((pInfo.Attributes And PrinterApi.PRINTER_ATTRIBUTE_NETWORK) > 0)
                    alPrinters.Add(pi)
                Next
            End If
            Return CType(alPrinters.ToArray(GetType(PrinterInfo)), PrinterInfo())
        End Get
    End Property
End Class

#End Region

#Region "printer API class"

Public Class PrinterApi
    Sub New()
    End Sub
    'pinvokes
    Private Declare Auto Function EnumPrinters Lib "winspool.drv" Alias "EnumPrinters" (ByVal flags As Integer, ByVal name As String, ByVal level As Integer, ByVal pPrinterEnum As IntPtr, ByVal cbBuf As Integer, ByRef pcbNeeded As Integer, ByRef pcReturned As Integer) As Integer
    Private Declare Auto Function GetDefaultPrinter Lib "winspool.drv" Alias "GetDefaultPrinter" (ByVal szBuffer As StringBuilder, ByRef cchBuffer As Integer) As Integer

    'special member
    Public Shared Function GetDefPrinter() As String
        Dim size As Integer = 32
        Dim sb As New StringBuilder(size)
        ' A zero return means failure. When the buffer is too small, the ByRef size is updated to
        ' the required character count, so the retry uses a builder of exactly that capacity. The
        ' result of the second call is not checked.
        If GetDefaultPrinter(sb, size) = 0 Then
            sb = New StringBuilder(size)
            GetDefaultPrinter(sb, size)
        End If
        Return sb.ToString()
    End Function

    'constants and declarations 
    'taken from Winspool.h
    Public Const PRINTER_ENUM_LOCAL As Integer = &H2
    Public Const PRINTER_ENUM_CONNECTIONS As Integer = &H4

    Public Const PRINTER_ATTRIBUTE_DEFAULT As Integer = &H4
    Public Const PRINTER_ATTRIBUTE_NETWORK As Integer = &H10

    ''' <summary>The enumeration flags above, as the report designer's printer list names them.</summary>
    Public Enum PrinterEnumFlags
        PRINTER_ENUM_LOCAL = &H2
        PRINTER_ENUM_CONNECTIONS = &H4
    End Enum

    ''' <summary>
    ''' Declared as a class with sequential layout so Marshal.PtrToStructure can fill it. Field
    ''' order and types must match the native record, and CharSet.Auto matches the Auto
    ''' declarations, so strings are read with the same encoding.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Public Class PRINTER_INFO_5
        Public PrinterName As String
        Public PortName As String
        Public Attributes As Integer
        Public DeviceNotSelectedTimeout As Integer
        Public TransmissionRetryTimeout As Integer
    End Class

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Public Class PRINTER_INFO_4
        Public PrinterName As String
        Public ServerName As String
        Public Attributes As Integer
    End Class

    Public Shared Function EnumInfo4(ByVal Flags As Integer) As PRINTER_INFO_4()
        Return CType(EnumInfo(4, Flags, GetType(PRINTER_INFO_4)), PRINTER_INFO_4())
    End Function

    Public Shared Function EnumInfo5(ByVal Flags As Integer) As PRINTER_INFO_5()
        Return CType(EnumInfo(5, Flags, GetType(PRINTER_INFO_5)), PRINTER_INFO_5())
    End Function

    ''' <summary>
    ''' The first EnumPrinters call passes a null buffer to learn the byte count needed. The second
    ''' fills a buffer of that size with cReturned fixed-size records, followed by the strings they
    ''' point to. If no records are reported, cReturned stays zero and an empty array of InfoType is
    ''' returned.
    ''' </summary>
    Private Shared Function EnumInfo(ByVal Level As Integer, ByVal Flags As Integer, ByVal InfoType As Type) As Object()
        Dim cbNeeded, cReturned, i As Integer
        Dim pc As IntPtr
        Dim alPrinters As New ArrayList

        'get the size needed for the buffer
        EnumPrinters(Flags, Nothing, Level, IntPtr.Zero, 0, cbNeeded, cReturned)

        'allocate the buffer
        Dim pBuf As IntPtr = Marshal.AllocHGlobal(cbNeeded)

        'get the printerinfo structures in the buffer
        EnumPrinters(Flags, Nothing, Level, pBuf, cbNeeded, cbNeeded, cReturned)

        'loop through the structures in the buffer,
        'marshaling each structure into an object,
        'and then store the object in the ArrayList.
        pc = pBuf
        For i = 0 To cReturned - 1
            ' PtrToStructure copies the string fields into managed strings, so the returned
            ' objects stay valid after pBuf is freed.
            Dim pinfo As Object = Marshal.PtrToStructure(pc, InfoType)
            alPrinters.Add(pinfo)
            ' Records sit back to back, so the next one starts SizeOf(InfoType) bytes later.
            ' ToInt64 keeps the pointer arithmetic correct in 64-bit processes.
            pc = New IntPtr(pc.ToInt64 + Marshal.SizeOf(InfoType))
        Next

        'free memory
        Marshal.FreeHGlobal(pBuf)

        'Return the array of printer struct objects.
        'Notice that Return does *not* release pBuf memory.
        Return alPrinters.ToArray(InfoType)
    End Function

End Class

#End Region
