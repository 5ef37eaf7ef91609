Public Class OS
#Region "Flags"
    Const WF_CPU286 = &H2
    Const WF_CPU386 = &H4
    Const WF_CPU486 = &H8
    Const WF_80x87 = &H400
    Const WF_STANDARD = &H10
    Const WF_ENHANCED = &H20
    Const WF_WINNT = &H4000
#End Region

    '->This DLL contains a function which we will use to get information about a computer
    '->This function is "GetVersion()" which returns an unsigned-long (Long) value.
    Declare Function GetVersion Lib "kernel" () As Long

    '->This function will retrieve the available CPU ON A COMPUTER the windows versions.
    '->By using this information and the information gotten from GetVersion(), we are able to calculate the version of Windows a computer uses.
    Declare Function GetWinFlags Lib "kernel" () As Long

    Declare Function GetFreeSpace Lib "kernel" (ByVal wFlags As Integer) As Long

    Declare Function GlobalCompact Lib "kernel" (ByVal dwMinFree As Long) As Long

End Class
