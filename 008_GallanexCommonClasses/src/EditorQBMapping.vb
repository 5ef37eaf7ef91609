' Dialog form for editing a mapping value tied to one property of a control. The constructor
' records the control, property name and current value, copies the control's read-only state onto
' the form, then passes the value to SetMapString. Callers show it with ShowDialog and afterwards
' read IsCanceled, which the OK and Cancel handlers set before hiding the form.
Imports Gallanex.Common.Utilities

Public Class EditorQBMapping
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Only the OK and Cancel handlers change this flag, and it starts as True.
    ''' </summary>
    Public IsCanceled As Boolean = True
    Private Control As Object = Nothing
    Private CurrentValue As Object
    Private PropertyName As String

    Public Sub New(ByVal cControl As Object, ByVal PropertyName As String, ByVal CurrentValue As Object)
        InitializeComponent()

        Me.Control = cControl
        Me.CurrentValue = CurrentValue
        Me.PropertyName = PropertyName

        Try
            If Not cControl Is Nothing Then
                ' Control is typed Object, so AutoCheck and ReadOnly are resolved by late binding;
                ' a control without them throws, and the empty Catch ignores it, leaving the
                ' read-only state unchanged.
                If TypeOf (Control) Is CheckBox Then
                    SetReadOnly(Not Control.AutoCheck)
                Else
                    SetReadOnly(Control.ReadOnly)
                End If
            End If
        Catch ex As Exception
        End Try

        Try
            ' CurrentValue is an Object converted to String at this call, so a failed conversion
            ' is logged here instead of stopping construction.
            SetMapString(CurrentValue)
        Catch Ex As Exception
            LogError.Write(Ex, "EditorQBMapping:New:LoadLists")
        End Try
    End Sub

    Public Shadows Function ShowDialog() As System.Windows.Forms.DialogResult
        Return MyBase.ShowDialog()
    End Function

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        IsCanceled = False
        ' Hiding instead of closing ends the modal ShowDialog but keeps the form, so the caller
        ' can still read IsCanceled.
        Me.Hide()
    End Sub


    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        IsCanceled = True
        Me.Hide()
    End Sub

    Public Sub SetReadOnly(ByVal IsReadOnly As Boolean)

        Label1.Enabled = IsReadOnly

    End Sub

    Public Function GetMapString() As String

        Try
            Dim sMapString As String = String.Empty


            Return sMapString
        Catch Ex As Exception
            LogError.Write(Ex, "")
        End Try
        Return String.Empty
    End Function

    Public Sub SetMapString(ByVal MapString As String)

    End Sub


End Class
