Namespace CustomControls
    ''' <summary>The registry hive whose list of most recently used entries a combo box reads.</summary>
    Public Enum MRUKeyHive
        CurrentUser
        LocalMachine
    End Enum
End Namespace
