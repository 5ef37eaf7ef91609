' Adds up the numeric values of the panel's direct children and shows the sum in a strip along its
' bottom, red while the sum is below a target and black once it reaches it. The constructor builds
' the strip after the base constructor has set the blue back color and added the hidden Clear
' button. ctrl_added hooks TextChanged on numeric and currency text boxes, and on a control three
' levels inside a picklist control, so each edit calls RunTotal. Changing TotalTarget or
' TotalFormatString also recalculates the total at once.
Imports System.ComponentModel
Imports Gallanex.Common.Utilities
Namespace CustomControls

    <ToolboxBitmap(GetType(Panel))>
    Public Class PanelTotalGallanex : Inherits PanelGallanex

#Region "Properties"

        Private _TotalFormatString As String = "c"
        Private _TotalTarget As Integer = 100
        Private _TotalAlignment As ContentAlignment = ContentAlignment.MiddleRight

        ''' <summary>
        ''' Threshold compared with the sum in RunTotal; a total equal to it counts as reached and
        ''' shows in black.
        ''' </summary>
        <Browsable(True)>
        <Category("Custom")>
        <DefaultValue("c")>
        <Description("Format string for the total. 'c' = currency, 'd' = decimal. Use 'd4' to increase the decimal places. ")>
        Public Property TotalTarget As Integer
            Get
                Return _TotalTarget
            End Get
            Set(value As Integer)
                _TotalTarget = value

                RunTotal()
                Invalidate()
            End Set
        End Property


        <Browsable(True)>
        <Category("Custom")>
        <DefaultValue("c")>
        <Description("Format string for the total. 'c' = currency, 'd' = decimal. Use 'd4' to increase the decimal places. ")>
        Public Property TotalFormatString As String
            Get
                Return _TotalFormatString
            End Get
            Set(value As String)
                _TotalFormatString = value

                RunTotal()
                Invalidate()
            End Set
        End Property


        <Browsable(True)>
        <Category("Custom")>
        <DefaultValue("c")>
        <Description("The alignmnent of the total at teh bottom of the panel.")>
        Public Property TotalAlignment As ContentAlignment
            Get
                Return _TotalAlignment
            End Get
            Set(value As ContentAlignment)
                _TotalAlignment = value

                ' Applied straight to the label; changing it does not recalculate the total.
                lblTotal.TextAlign = value
                Invalidate()
            End Set
        End Property

#End Region

        Public Sub New()
            ' Built the same way as in PanelCascadeGallanex, since the base class leaves these
            ' fields empty.
            lblTotal = New Label
            lblTotal.BorderStyle = BorderStyle.None
            lblTotal.Dock = DockStyle.Fill
            lblTotal.Size = New Size(200, 25)
            ' Placeholder shown until RunTotal first runs, which happens when a hooked child's
            ' text changes or when TotalTarget or TotalFormatString is set.
            lblTotal.Text = "0.00"
            lblTotal.TextAlign = ContentAlignment.MiddleRight
            lblTotal.Visible = True


            pnlTotal = New Panel
            pnlTotal.Size = New Size(200, 25)
            pnlTotal.Dock = DockStyle.Bottom
            pnlTotal.BorderStyle = BorderStyle.None
            pnlTotal.Padding = New Padding(10, 0, 10, 0)

            ' Set by hand because the base constructor assigned BackColor before this strip
            ' existed.
            pnlTotal.BackColor = Colors.Lighten(Me.BackColor, -0.05)
            lblTotal.BackColor = Colors.Lighten(Me.BackColor, -0.05)

            pnlTotal.Controls.Add(lblTotal)
            lblTotal.BringToFront()
            Me.Controls.Add(pnlTotal)
            lblTotal.BringToFront()
            Invalidate()
        End Sub

        Private Sub Me_BackColorChanged(sender As Object, e As EventArgs) Handles MyBase.BackColorChanged
            pnlTotal.BackColor = Colors.Lighten(Me.BackColor, -0.05)
            lblTotal.BackColor = Colors.Lighten(Me.BackColor, -0.05)
        End Sub

        Private Sub Me_FontChanged(ssender As Object, e As EventArgs) Handles MyBase.FontChanged
            lblTotal.Font = Me.Font
        End Sub

        ''' <summary>
        ''' There is no OnControlAdded override in this class, so only direct children are hooked.
        ''' The picklist case is matched by its ToString text and reaches down through Controls(0)
        ''' three times; if the nesting is shallower, the ArgumentOutOfRangeException is logged and
        ''' nothing is hooked.
        ''' </summary>
        Private Sub ctrl_added(sender As Object, e As ControlEventArgs) Handles MyBase.ControlAdded

            Try
                If TypeOf e.Control Is TextBoxNumericGallanex Then
                    Dim txt As TextBoxNumericGallanex = DirectCast(e.Control, TextBoxNumericGallanex)
                    AddHandler txt.TextChanged, AddressOf RunTotal

                ElseIf TypeOf e.Control Is TextBoxCurrencyGallanex Then
                    Dim txt As TextBoxCurrencyGallanex = DirectCast(e.Control, TextBoxCurrencyGallanex)
                    AddHandler txt.TextChanged, AddressOf RunTotal

                ElseIf e.Control.ToString = "Act.UI.PickList.NuPicklistControl" Then
                    AddHandler e.Control.Controls(0).Controls(0).Controls(0).TextChanged, AddressOf RunTotal
                End If

            Catch ex As Exception
                LogError.Write(ex, "ctrl_added")
            End Try
        End Sub

        ''' <summary>
        ''' Recomputes the total from scratch on every call by walking the direct children and
        ''' summing those whose ACTPropertyName is VALUE; the other named cases add nothing.
        ''' </summary>
        Private Sub RunTotal()
            Try
                ' If anything in the loop throws, this placeholder stays visible and the error is
                ' only logged.
                lblTotal.Text = "___.__"
                Dim total As Decimal = 0
                For Each control As Object In Me.Controls
                    Dim case2 As String = String.Empty
                    If TypeDescriptor.GetProperties(control)("ACTPropertyName") IsNot Nothing Then
                        case2 = TypeDescriptor.GetProperties(control)("ACTPropertyName").GetValue(control)
                    End If

                    Select Case (case2.ToUpper)
                        Case "VALUE"
                            ' DBNull values are skipped, so an empty field adds nothing. For
                            ' example, two children with Value 40 and 25.5 and a TotalTarget of
                            ' 100 give 65.5, shown in red.
                            If control.value IsNot DBNull.Value Then
                                total += control.value
                            End If
                        Case "TEXT"

                        Case "CHECKED"

                        Case "TEXTRTF"

                        Case "DATEVALUE"

                        Case String.Empty
                            ' Nothing


                    End Select
                Next

                If total < TotalTarget Then
                    lblTotal.ForeColor = Color.Red
                Else
                    lblTotal.ForeColor = Color.Black
                End If

                Try
                    ' A format that Decimal rejects throws FormatException, for example "d", which
                    ' .NET accepts only for integer types, and the plain ToString result is shown
                    ' instead; "c" uses the current culture's currency format.
                    lblTotal.Text = total.ToString(TotalFormatString)
                Catch ex As Exception
                    lblTotal.Text = total.ToString

                End Try




            Catch ex As Exception
                LogError.Write(ex, "RunTotal")
            End Try
        End Sub

    End Class
End Namespace
