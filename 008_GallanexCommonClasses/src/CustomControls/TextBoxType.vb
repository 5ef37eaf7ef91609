Namespace CustomControls
    ''' <summary>The kinds of text box that a field's designer wizard offers.</summary>
    Public Enum TextBoxType
        Standard
        FilePicker
        FolderPicker
        Incremental
        Timer
    End Enum
End Namespace
