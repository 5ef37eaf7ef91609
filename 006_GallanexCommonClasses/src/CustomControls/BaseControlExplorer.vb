' Constructor starts the explorer with no table type, no parent table type, and a 700 by 300 size.
Namespace CustomControls
    Public Class BaseControlExplorer

        Public Sub New()
            Me.TableType = ACTData.ACTTableName.NONE
            Me.TableTypeParent = ACTData.ACTTableName.NONE
            Me.Height = 300
            Me.Width = 700

        End Sub

    End Class
End Namespace
