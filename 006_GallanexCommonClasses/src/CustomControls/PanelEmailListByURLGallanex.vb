' Panel that raises its ControlAdded event for a directly added control and for each of its nested
' descendants, with each descendant reported before its parent.
Imports System.Windows.Forms

Imports System.ComponentModel

Namespace CustomControls

    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Panel))>
    Public Class PanelEmailListByURLGallanex
        Inherits System.Windows.Forms.Panel

        Private _URLSToSKip As String = "@mail.com;@myspace.com;@aol.com;@gmail.com;@hotmail.com;@yahoo.com;@outlook.com;@Me.com"

        <Browsable(False)>
        Public Property RunDesignerWizard() As Boolean = True

        Public Sub New()

        End Sub

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            If (e.Control.HasChildren) Then
                For Each ctrl As Control In e.Control.Controls
                    ' Only controls already inside the added control at that moment are reported;
                    ' ones added to it later do not pass through here.
                    OnControlAdded(New ControlEventArgs(ctrl))
                Next
            End If
            MyBase.OnControlAdded(e)
        End Sub


    End Class

End Namespace
