''' <summary>
''' The enumerations that the activity controls (ActivityControls) name, written from their callers
''' as no folder declares them: the extended toolkit tables, whose names are the custom tables' names
''' (TOOLKITEXTENDED_ACTV: an activity's extended fields, as DocEngine's merge and the Exporter read it).
''' </summary>
Public Class IENUMS

    Public Enum TOOLKIT_TABLES_EXTENDED
        TOOLKITEXTENDED_ACTV
    End Enum

End Class
