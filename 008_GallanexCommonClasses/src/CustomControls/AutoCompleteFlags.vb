Namespace CustomControls
    ''' <summary>The sources that the shell's autocomplete (SHAutoComplete) offers in an edit box.</summary>
    <Flags()>
    Public Enum AutoCompleteFlags
        FileSystem = &H1
        URLHistory = &H2
        URLMRU = &H4
    End Enum
End Namespace
