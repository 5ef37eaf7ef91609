' Lists the installed printers as simple records of name, default flag and network flag.
' InstalledPrinters picks an enumeration level by platform and calls PrinterApi.EnumInfo4 or
' EnumInfo5. Both of these go through EnumInfo, which calls the spooler's EnumPrinters twice and
' unpacks the buffer into PRINTER_INFO classes. Each record's name and attribute bits are then
' copied into a PrinterInfo. On NT the default flag comes from comparing names with GetDefPrinter;
' elsewhere it comes from an attribute bit.
#Region "Imports"

Imports System.Runtime.InteropServices
Imports System.Text
#End Region

Public Class PrinterInfo


#Region "Methods"

    ''' <summary>
    ''' Builds a fresh array on every read by calling the spooler again, so the result reflects
    ''' printers present at that moment; when none are returned, the array is empty.
    ''' </summary>
    Public Shared ReadOnly Property InstalledPrinters() As PrinterInfo()
        Get
            Dim lstResults As New ArrayList

            ' NT systems use level 4 records, which carry no default-printer bit, so the default
            ' is found by name instead.
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                Dim default_printer As String = PrinterApi.GetDefPrinter()
                ' &H6 is PRINTER_ENUM_LOCAL (&H2) combined with PRINTER_ENUM_CONNECTIONS (&H4), so
                ' both local printers and network connections are listed.
                Dim printer_info4s() As PrinterApi.PRINTER_INFO_4 = _
                    PrinterApi.EnumInfo4(&H6)
                For Each printer As PrinterApi.PRINTER_INFO_4 In printer_info4s
                    Dim printer_info As New PrinterInfo
                    printer_info.Name = printer.PrinterName
                    ' Exact, case-sensitive string match against the name returned by
                    ' GetDefPrinter.
                    printer_info.IsDefault = Object.Equals(printer.PrinterName, default_printer)
                    ' &H10 is PRINTER_ATTRIBUTE_NETWORK.
                    printer_info.IsNetwork = ((printer.Attributes And _
                        &H10) > 0)
                    lstResults.Add(printer_info)
                Next
            Else
                ' Only local printers are enumerated here, as level 5 records.
                Dim printer_info5s() As PrinterApi.PRINTER_INFO_5 = _
                    PrinterApi.EnumInfo5(&H2)
                For Each printer As PrinterApi.PRINTER_INFO_5 In printer_info5s
                    Dim printer_info As New PrinterInfo
                    printer_info.Name = printer.PrinterName
                    ' &H4 is PRINTER_ATTRIBUTE_DEFAULT; this is the same value as the connections
                    ' enum flag but has a different meaning.
                    printer_info.IsDefault = ((printer.Attributes And _
                        &H4) > 0)
                    printer_info.IsNetwork = ((printer.Attributes And _
                        &H10) > 0)
                    lstResults.Add(printer_info)
                Next
            End If

            ' ToArray with a type yields a typed PrinterInfo array, so the cast succeeds.
            Return CType(lstResults.ToArray(GetType(PrinterInfo)),  _
                PrinterInfo())
        End Get
    End Property

#End Region

#Region "Interfaces"

    Public Name As String
    Public IsDefault As Boolean
    Public IsNetwork As Boolean

#End Region

End Class

Public Class PrinterApi
#Region "Methods"

    Public Shared Function GetDefPrinter() As String
        Dim sbResult As New StringBuilder(32)
        Dim nSize As Integer = 32
        ' A zero result with nSize raised above the buffer capacity means the name did not fit;
        ' nSize then holds the needed length in characters, and the call is retried once with a
        ' buffer that large.
        If GetDefaultPrinter(sbResult, nSize) = 0 AndAlso nSize > sbResult.Capacity Then
            sbResult = New StringBuilder(nSize)
            GetDefaultPrinter(sbResult, nSize)
        End If
        Return sbResult.ToString()
    End Function

#End Region

#Region "Interfaces"
#Region "API Declarations"
    Public Const PRINTER_ATTRIBUTE_NETWORK As Integer = &H10
    Public Const PRINTER_ENUM_CONNECTIONS As Integer = &H4
    Public Const PRINTER_ENUM_LOCAL As Integer = &H2
    Public Const PRINTER_ATTRIBUTE_DEFAULT As Integer = &H4
    ' Provides information about printers.
    Private Declare Auto Function EnumPrinters Lib "winspool.drv" ( _
        ByVal flags As Integer, ByVal name As String, _
        ByVal level As Integer, ByVal pPrinterEnum As IntPtr, _
        ByVal cbBuf As Integer, ByRef pcbNeeded As Integer, _
        ByRef pcReturned As Integer) As Integer

    Private Declare Auto Function GetDefaultPrinter Lib "winspool.drv" ( _
        ByVal szBuffer As StringBuilder, ByRef cchBuffer As Integer) As Integer
#End Region

#Region "API Wrappers"
    ' Retrieve information about local and network printers.
    Public Shared Function EnumInfo4(ByVal Flags As Integer) _
        As PRINTER_INFO_4()
        Return CType(EnumInfo(4, Flags, GetType(PRINTER_INFO_4)),  _
            PRINTER_INFO_4())
    End Function
    Public Shared Function EnumInfo5(ByVal Flags As Integer) _
        As PRINTER_INFO_5()
        Return CType(EnumInfo(5, Flags, GetType(PRINTER_INFO_5)),  _
            PRINTER_INFO_5())
    End Function
    ''' <summary>
    ''' The first call, with a null buffer and size 0, only reports the byte count needed; the
    ''' second call fills a buffer of that size.
    ''' </summary>
    Private Shared Function EnumInfo(ByVal Level As Integer, _
        ByVal Flags As Integer, ByVal InfoType As Type) As Object()
        Dim byte_count, returned As Integer
        Dim results As ArrayList = New ArrayList

        ' Get the required bytes
        EnumPrinters(Flags, Nothing, Level, IntPtr.Zero, 0,  _
            byte_count, returned)

        ' Allocate a buffer
        Dim buffer As IntPtr = Marshal.AllocHGlobal(byte_count)

        ' Retrieve the printer info
        EnumPrinters(Flags, Nothing, Level, buffer, byte_count,  _
            byte_count, returned)

        ' Build an array of info classes.
        Dim ptr As IntPtr = buffer
        ' Records sit back to back at the start of the buffer, so each one begins
        ' Marshal.SizeOf(InfoType) bytes after the previous one.
        For i As Integer = 0 To returned - 1

            ' Extract an information class
            Dim result As Object = Marshal.PtrToStructure( _
                ptr, InfoType)
            results.Add(result)
            ptr = New IntPtr(ptr.ToInt64 + Marshal.SizeOf(InfoType))
        Next

        ' Free the buffer
        Marshal.FreeHGlobal(buffer)

        ' The array keeps InfoType as its element type, which lets EnumInfo4 and EnumInfo5 cast it
        ' to their own array types.
        Return CType(results.ToArray(InfoType), Object())
    End Function
#End Region

#Region "Structures"
    ' Printer information classes

#Region "Printer Info 4"
    ''' <summary>
    ''' Field order and types must match the native level 4 layout, because PtrToStructure maps
    ''' fields by sequence.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Public Class PRINTER_INFO_4
        Public PrinterName As String     ' Name of the printer
        Public ServerName As String     ' Name for the computer offering the printer
        Public Attributes As Integer     ' One or more printer attributes
    End Class
#End Region

#Region "Printer Info 5"
    ''' <summary>
    ''' Sequential layout with Auto charset mirrors the native level 5 record, including its two
    ''' timeout fields.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Public Class PRINTER_INFO_5
        Public PrinterName As String     ' Name of the printer
        Public PortName As String     ' Name of the port for the printer
        Public Attributes As Integer     ' One or more printer attributes
        ' Default = &H4
        ' Network = &H10
        Public DeviceNotSelectedTimeout As Integer    ' Milliseconds
        ' before timing out
        Public TransmissionRetryTimeout As Integer    ' Milliseconds
        ' after a send failure
        ' before retrying
    End Class
#End Region
#End Region


#End Region

End Class
