''' <summary>
''' Shows the wait cursor while a block runs ("With New WaitCursor ... End With"); WinForms puts the
''' default cursor back when the application next waits for input. No folder holds this class.
''' </summary>
Friend Class WaitCursor

    Public Sub New()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
    End Sub

End Class
