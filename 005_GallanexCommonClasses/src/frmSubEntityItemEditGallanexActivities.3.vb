' Hosts the edit dialog for one sub-entity item. It shows the form modally, owned by the host
' application when one is present. It restores the window placement saved in entity preferences
' and writes it back on every close. Two handlers on the Closing event both read DialogResult: one
' saves changes or keeps the form open when the save fails, the other asks whether to confirm a
' cancel. Because the cancel handler can change DialogResult to Abort, the order in which the two
' handlers run decides whether a refused cancel then goes on to a save.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.CustomControls
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Act.UI.Core
Imports bcParser.NET
Imports Gallanex.Common.Data
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities
Imports Janus.Data
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI
Imports Microsoft
Imports Microsoft.Win32

Imports PrintForm


Partial Public Class frmSubEntityItemEditGallanexActivities
    Inherits CustomControls.FormDataEntryGallanex


#Region "Properties"



#End Region

#Region "Form Load, Close, and Cancel"

    ''' <summary>
    ''' Every path except a normal ShowDialog returns Cancel, including the data-less retry, a
    ''' declined retry and an out-of-memory error.
    ''' </summary>
    Public Shadows Function ShowEntityDialog() As System.Windows.Forms.DialogResult

        Try
            If HostFramework IsNot Nothing Then
                Return MyBase.ShowDialog(CType(HostApplication, Form))
            Else
                Return MyBase.ShowDialog()
            End If
        Catch ex As FormatException
            ' A FormatException here comes out of showing the bound form; answering Yes reopens it
            ' with all top-level bindings removed so the designer can still be used.
            If MessageBox.Show(ex.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & "Load the form without data?" _
                           , "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                For Each ctrl As Control In Controls
                    ctrl.DataBindings.Clear()
                Next
                ' Bindings are cleared first so that the form-open calculations run against
                ' unbound controls.
                CalculateMathFunctions(MathMode.FormOpen)
                Try
                    MyBase.ShowDialog()
                Catch ex2 As Exception
                    LogError.Write(ex2, "ShowEntityDialog:System.FormatException")
                End Try

                Return Windows.Forms.DialogResult.Cancel
            End If
        Catch ex As OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text." _
                           , "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return Windows.Forms.DialogResult.Cancel
        End Try

        Return Windows.Forms.DialogResult.Cancel
    End Function

    Private Sub frmEntitytItemEditGallanex_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Placement is restored only once an X value has been saved; a first-time form keeps
            ' its designer position.
            If Preferences_Entity.GetValue(FormNameForLocation & ".X") <> String.Empty Then
                If Preferences_Entity.GetValue(FormNameForLocation & ".Maximized") = "TRUE" Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    ' These are fallbacks; if a parse below fails, values already parsed are kept
                    ' and the rest stay at 0,0 and 400x300.
                    Dim X As Integer = 0
                    Dim Y As Integer = 0
                    Dim Width As Integer = 400
                    Dim Height As Integer = 300

                    Try
                        X = CInt(Preferences_Entity.GetValue(FormNameForLocation & ".X"))
                        Y = CInt(Preferences_Entity.GetValue(FormNameForLocation & ".Y"))
                        Width = CInt(Preferences_Entity.GetValue(FormNameForLocation & ".Width"))
                        Height = CInt(Preferences_Entity.GetValue(FormNameForLocation & ".Height"))
                        Dim ScreenWidth As Integer = 0
                        Dim ScreenHeight As Integer = Screen.PrimaryScreen.WorkingArea.Height
                        ' Width is the sum of all screens and height the smallest, e.g. screens of
                        ' 1920x1040 and 1920x1080 give 3840 by 1040.
                        For Each Sc As Screen In Screen.AllScreens
                            ScreenWidth += Sc.WorkingArea.Width
                            ScreenHeight = CInt(IIf(Sc.WorkingArea.Height < ScreenHeight, Sc.WorkingArea.Height, ScreenHeight))
                        Next


                        If X < 0 Or X > ScreenWidth Then X = Convert.ToInt32((Screen.PrimaryScreen.WorkingArea.Width / 2) - (Width / 2))
                        ' With the 1040-high primary and Height 300, an off-screen Y is recentred
                        ' to 520 - 150 = 370.
                        If Y < 0 Or Y > ScreenHeight Then Y = Convert.ToInt32((Screen.PrimaryScreen.WorkingArea.Height / 2) - (Height / 2))
                    Catch ex As Exception

                    End Try
                    Me.DesktopBounds = New Rectangle(X, Y, Width, Height)
                    Me.Location = New Point(X, Y)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A Cancel result closes without saving; otherwise a failed SaveChanges keeps the form open by
    ''' setting e.Cancel.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing


        Try
            If Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = False

            Else
                If SaveChanges() Then
                    e.Cancel = False

                    ' Bindings are removed after a successful save so that nothing writes back
                    ' into the entity while the form tears down.
                    For Each ctrl As Control In Controls
                        ctrl.DataBindings.Clear()
                    Next
                    RaiseEvent frmSubEntityItemEditGallanexClose(Me, New System.EventArgs)
                    CalculateMathFunctions(MathMode.FormClose)

                Else
                    e.Cancel = True
                End If

            End If

        Catch ex As Exception
            ' On an exception e.Cancel keeps whatever value it already had.
            LogError.Write(ex, "FormClosing:SaveChanges")
        End Try

        ' Geometry is saved even when the close was just cancelled; when maximized, the stored
        ' size and location are the maximized ones.
        Try
            Preferences_Entity.SetValue(FormNameForLocation & ".X", CStr(Me.Location.X))
            Preferences_Entity.SetValue(FormNameForLocation & ".Y", CStr(Me.Location.Y))
            Dim Maximized As Boolean = True
            Preferences_Entity.SetValue(FormNameForLocation & ".Width", CStr(Me.Size.Width))
            Preferences_Entity.SetValue(FormNameForLocation & ".Height", CStr(Me.Size.Height))
            Preferences_Entity.SetValue(FormNameForLocation & ".Maximized", CStr(IIf(Me.WindowState = FormWindowState.Maximized, "TRUE", "FALSE")))
        Catch ex As Exception
        End Try

    End Sub



    Private Sub FormClosing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If Me.DialogResult = Windows.Forms.DialogResult.Cancel Then

            Dim Result As DialogResult = System.Windows.Forms.DialogResult.Yes

            ' A missing ConfirmCancel setting is written as FALSE, so the prompt appears only
            ' after it has been set to TRUE.
            If PreferencesNetwork.GetValue("ConfirmCancel") = String.Empty Then PreferencesNetwork.SetValue("ConfirmCancel", "FALSE")
            ' The second button (No) is the default, so pressing Enter keeps the form open.
            If PreferencesNetwork.GetValue("ConfirmCancel") = "TRUE" Then Result = System.Windows.Forms.MessageBox.Show("Are you sure you want to cancel changes?",
              "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            If Result = System.Windows.Forms.DialogResult.Yes Then
                e.Cancel = False
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New System.EventArgs)
                ' The cancel event carries the current binding item together with the parent item,
                ' entity name and manager so listeners can undo work on that record.
                Dim args As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityCancel(EntityBindingSource.Current, args)
            Else
                e.Cancel = True
                ' Abort marks a refused cancel, so DialogResult no longer reads as Cancel.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End If

    End Sub

#End Region


    Public Sub SetBinding()
        Try
            usrPanelNavBar.ACTShowNavigationButton = False
            ' Bringing the nav bar to the front and then sending it back leaves it at the back of
            ' the z-order.
            usrPanelNavBar.BringToFront()
            usrPanelNavBar.SendToBack()
            If BindingsControlsCompleted Then Exit Sub
            ' The flag is set before binding, so an exception part way through the loop is logged
            ' and the remaining controls are never bound on a later call.
            BindingsControlsCompleted = True

            For Each ctrl As Control In Controls
                BindControl(ctrl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub



End Class
