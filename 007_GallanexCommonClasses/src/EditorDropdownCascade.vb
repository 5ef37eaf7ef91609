' A modal dialog that keeps the control, property name, current value and ACT framework it is
' built with. The OK and Cancel buttons set IsCanceled and then hide the form, so the caller reads
' IsCanceled after ShowDialog returns. A menu command switches the lookup grid's filter row on and
' off.
Imports System.Drawing.Design
Imports Janus.Windows.GridEX
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Janus.Windows.UI.CommandBars

Public Class EditorDropdownCascade

    ''' <summary>
    ''' OK sets this to False and Cancel sets it to True; closing the dialog any other way keeps its
    ''' previous value, which starts as False.
    ''' </summary>
    Public IsCanceled As Boolean = False
    Private Control As Object = Nothing
    Private CurrentValue As Object
    Private PropertyName As String
    Private HostFramework As ActFramework


    Public Sub New(ByVal cControl As Object, ByVal PropertyName As String, ByVal CurrentValue As Object, ByVal HostFramework As ActFramework)
        InitializeComponent()
        Control = cControl
        Me.CurrentValue = CurrentValue
        Me.PropertyName = PropertyName
        Me.HostFramework = HostFramework
    
        Dim cString As String = String.Empty
        Dim tString As String = String.Empty


        Try

        Catch ex As Exception

        End Try

    End Sub

    Public Function GetFieldsString() As String
        Try
            Dim cString As String = String.Empty

            Return cString
        Catch ex As Exception
            LogError.Write(ex, "")
        End Try
        ' Reached only after an exception has been logged, so the caller still gets an empty
        ' string rather than Nothing.
        Return String.Empty
    End Function

    Overloads Function ShowDialog() As DialogResult
        Return MyBase.ShowDialog()
    End Function

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        IsCanceled = False
        ' Hiding a modal form ends ShowDialog but keeps the instance alive, so its fields can
        ' still be read.
        Me.Hide()

    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        IsCanceled = True
        Me.Hide()
    End Sub

    Private Sub mnu_Customize_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnu_Customize.Click
        Try

        Catch ex As Exception
            LogError.Write(ex, "mnuCustomizeColumns_Click")
        End Try
    End Sub

    Private Sub mnu_Filter_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnu_Filter.Click
        ' The filter mode toggles: Automatic becomes None, and any other mode becomes Automatic.
        If (GridEXLookup.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic) Then
            GridEXLookup.FilterMode = Janus.Windows.GridEX.FilterMode.None
        Else
            GridEXLookup.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        End If
    End Sub
End Class
