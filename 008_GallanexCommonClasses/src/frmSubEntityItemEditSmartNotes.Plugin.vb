' The members of frmSubEntityItemEditSmartNotes that the plug-in Gallanex.UI.SmartNotes (SmartNotesLicense)
' calls and that only 007's and 008's copies hold (the built class is 006's copy, whose constructor
' SmartNotes.SmartNoteItemEdit calls): the current item, the two fill colours and the New and Colour
' events. Copied from 008's frmSubEntityItemEditSmartNotes.vb; without 008's fill control the two
' colours are the built note's own (its picked colour and top bar).
Partial Public Class frmSubEntityItemEditSmartNotes

    Public Shared Event btnColorClick As EventHandler
    Public Shared Event BtnNewClick As EventHandler

    ''' <summary>
    ''' Returns Nothing when no record is current. The cast throws if the current item has another
    ''' type.
    ''' </summary>
    Public Function GetEntityItem() As CustomSubEntityGallanex
        Return CType(EntityBindingSource.Current, CustomSubEntityGallanex)
    End Function

    ''' <summary>
    ''' Without a fill control (the built note has none), the note's own colour: the colour picked,
    ''' and for BackColor2 its top bar's.
    ''' </summary>
    Public Function BackColor1() As Color

        If Not BackgroundFillControl Is Nothing Then
            Return BackgroundFillControl.Style.BackColor
        End If
        Return ColorPickEdit1.Color

    End Function

    Public Function BackColor2() As Color

        If Not BackgroundFillControl Is Nothing Then
            Return BackgroundFillControl.Style.BackColor2
        End If
        Return pnltop.BackColor

    End Function

End Class
