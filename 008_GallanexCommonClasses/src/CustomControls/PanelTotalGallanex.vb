' Three WinForms containers for a designer-built form: two panels that dock a 25-pixel footer
' (pnlTotal holding lblTotal) along their bottom edge, and a split container with extra designer
' properties. PanelTotalGallanex subscribes to TextChanged on numeric and currency text boxes as
' they are added, and on each change re-sums every direct child whose ACTPropertyName is VALUE,
' showing the result in the footer in red below TotalTarget. PanelCascadeGallanex builds the same
' footer but shows a table name in it. It also replays ControlAdded for nested children so its
' handler sees controls inside child containers. Both panels keep the footer's colour and font in
' step with the panel through BackColorChanged and FontChanged.
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports System.ComponentModel

Namespace CustomControls

#Region " PanelTotalGallanex "
    ''' <summary>
    ''' Panel whose footer shows a running total of its bound child controls, recomputed whenever a
    ''' subscribed text box changes or a total-related property is set.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(Windows.Forms.Panel))> _
    Public Class PanelTotalGallanex
        Inherits PanelGallanex

#Region " Properties "

        <System.ComponentModel.DefaultValue(100), System.ComponentModel.Browsable(True), System.ComponentModel.Description("Format string for the total. 'c' = currency, 'd' = decimal. Use 'd4' to increase the decimal places. "), System.ComponentModel.Category("Custom")> _
        Public Property TotalTarget() As Integer
            Get
                Return _TotalTarget
            End Get
            Set(ByVal Value As Integer)
                ' Recomputing straight away lets the footer colour follow the new threshold; with
                ' a sum of 99.50, setting the target to 100 turns it red and setting it to 99
                ' turns it black.
                _TotalTarget = Value
                RunTotal()
                Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' Passed as-is to Decimal.ToString; "c" gives the current culture's currency form, and a
        ''' format Decimal rejects makes RunTotal fall back to plain ToString.
        ''' </summary>
        Private _TotalFormatString As String = "c"
        <System.ComponentModel.Browsable(True), System.ComponentModel.Category("Custom"), System.ComponentModel.DefaultValue("c"), System.ComponentModel.Description("Format string for the total. 'c' = currency, 'd' = decimal. Use 'd4' to increase the decimal places. ")> _
        Public Property TotalFormatString() As String
            Get
                Return _TotalFormatString
            End Get
            Set(ByVal Value As String)
                _TotalFormatString = Value
                RunTotal()
                Invalidate()
            End Set
        End Property
        Private _TotalTarget As Integer = 100
        <System.ComponentModel.Category("Custom"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("The alignmnent of the total at teh bottom of the panel."), System.ComponentModel.DefaultValue(GetType(System.Drawing.ContentAlignment), "MiddleRight")> _
        Public Property TotalAlignment() As System.Drawing.ContentAlignment
            Get
                Return _TotalAlignment
            End Get
            Set(ByVal Value As System.Drawing.ContentAlignment)
                _TotalAlignment = Value
                ' The label's own alignment is the value that takes effect, so it is updated
                ' together with the stored field.
                Me.lblTotal.TextAlign = Value
                Me.Invalidate()
            End Set
        End Property
        Private _TotalAlignment As Drawing.ContentAlignment = Drawing.ContentAlignment.MiddleRight

#End Region
#Region " Constructor "

        ''' <summary>
        ''' Builds the footer: a borderless panel docked to the bottom, 25 pixels high with 10
        ''' pixels of left and right padding, and a label filling it. Later children dock in the
        ''' space above it.
        ''' </summary>
        Public Sub New()
            lblTotal = New System.Windows.Forms.Label
            lblTotal.BorderStyle = Windows.Forms.BorderStyle.None
            lblTotal.Dock = Windows.Forms.DockStyle.Fill
            lblTotal.Size = New System.Drawing.Size(200, 25)
            lblTotal.Text = "0.00"
            lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            lblTotal.Visible = True

            pnlTotal = New System.Windows.Forms.Panel
            pnlTotal.Size = New System.Drawing.Size(200, 25)
            pnlTotal.Dock = Windows.Forms.DockStyle.Bottom
            pnlTotal.BorderStyle = Windows.Forms.BorderStyle.None
            pnlTotal.Padding = New Windows.Forms.Padding(10, 0, 10, 0)
            ' Panel and label get the same colour, the panel's BackColor passed through
            ' Colors.Lighten with -0.05; Me_BackColorChanged repeats this so the footer follows
            ' later colour changes.
            pnlTotal.BackColor = Colors.Lighten(Me.BackColor, -0.05)
            lblTotal.BackColor = Colors.Lighten(Me.BackColor, -0.05)
            pnlTotal.Controls.Add(lblTotal)
            lblTotal.BringToFront()

            ' Adding the footer raises ControlAdded too, but ctrl_added ignores it because a plain
            ' Panel matches neither text box type.
            Me.Controls.Add(pnlTotal)
            lblTotal.BringToFront()
            Me.Invalidate()
        End Sub

#End Region
#Region " May Events "

        Private Sub Me_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.BackColorChanged
            pnlTotal.BackColor = Colors.Lighten(Me.BackColor, -0.05)
            lblTotal.BackColor = Colors.Lighten(Me.BackColor, -0.05)
        End Sub

        Private Sub Me_FontChanged(ByVal ssender As System.Object, ByVal e As System.EventArgs) Handles MyBase.FontChanged
            lblTotal.Font = Me.Font
        End Sub

        ''' <summary>
        ''' Sees only direct children, so a text box inside a nested container is never subscribed
        ''' and never counted. Each add attaches one more handler, so a control added twice runs
        ''' RunTotal twice per change.
        ''' </summary>
        Private Sub ctrl_added(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles MyBase.ControlAdded
            Try
                If TypeOf e.Control Is TextBoxNumericGallanex Then
                    Dim ctrl As TextBoxNumericGallanex = CType(e.Control, TextBoxNumericGallanex)
                    ' RunTotal takes no parameters; VB's relaxed delegate conversion lets it
                    ' handle TextChanged anyway.
                    AddHandler ctrl.TextChanged, AddressOf RunTotal
                End If
                If TypeOf e.Control Is TextBoxCurrencyGallanex Then
                    Dim ctrl As TextBoxCurrencyGallanex = CType(e.Control, TextBoxCurrencyGallanex)
                    AddHandler ctrl.TextChanged, AddressOf RunTotal
                End If
            Catch ex As Exception
                LogError.Write(ex, "ctrl_added")
            End Try
        End Sub

        ''' <summary>
        ''' Sets a placeholder first, so if anything below throws, the logged failure leaves
        ''' "___.__" visible instead of a stale total. Only direct children are scanned; membership
        ''' depends on the ACTPropertyName property, not on the control type.
        ''' </summary>
        Private Sub RunTotal()
            Try
                Me.lblTotal.Text = "___.__"
                Dim dec As Decimal = 0
                For Each ctrl In Me.Controls
                    Dim ACTPropertyName As String = String.Empty
                    ' TypeDescriptor finds the property by name on any control, so the footer
                    ' panel and other controls without it are left with an empty name and skipped.
                    If ComponentModel.TypeDescriptor.GetProperties(ctrl)("ACTPropertyName") IsNot Nothing Then
                        ACTPropertyName = ComponentModel.TypeDescriptor.GetProperties(ctrl)("ACTPropertyName").GetValue(ctrl)
                    End If
                    ' The property can return Nothing; normalising to empty keeps ToUpper from
                    ' throwing, and ToUpper makes the match case-insensitive ("Value" and "VALUE"
                    ' both count).
                    If ACTPropertyName Is Nothing Then ACTPropertyName = String.Empty
                    ACTPropertyName = ACTPropertyName.ToUpper
                    Select Case ACTPropertyName
                        Case "VALUE"
                            ' ctrl is late-bound here, so value is resolved at run time. Children
                            ' holding DBNull add nothing. For example, values 40 and 55.25 plus
                            ' one DBNull sum to 95.25.
                            If Not ctrl.value Is DBNull.Value Then
                                dec += ctrl.value
                            End If
                        ' Children bound to these property names are found but add nothing to the
                        ' sum.
                        Case "TEXT"

                        Case "CHECKED"

                        Case "TEXTRTF"

                        Case "DATEVALUE"

                        Case Else
                            If ACTPropertyName <> String.Empty Then
                            End If
                    End Select
                Next

                ' The Integer target widens to Decimal; a sum exactly equal to the target counts
                ' as reached and shows black.
                If dec < TotalTarget Then
                    Me.lblTotal.ForeColor = Color.Red
                Else
                    Me.lblTotal.ForeColor = Color.Black
                End If
                ' Only the formatting step is guarded here, so a bad TotalFormatString still shows
                ' the number, e.g. 95.25 instead of the currency text.
                Try
                    Me.lblTotal.Text = dec.ToString(Me.TotalFormatString)
                Catch ex As Exception
                    Me.lblTotal.Text = dec.ToString
                End Try

            Catch ex As Exception
                LogError.Write(ex, "RunTotal")
            End Try
        End Sub

#End Region

    End Class
#End Region

#Region " PanelCascadeGallanex "
    ''' <summary>
    ''' Panel with the same footer layout as PanelTotalGallanex. The footer label shows whichever of
    ''' LinkedTable or PickListTable was set last.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(DevExpress.XtraBars.PopupMenu))> _
    Public Class PanelCascadeGallanex
        Inherits PanelGallanex

#Region " Properties "

        ''' <summary>
        ''' Hidden from the property grid. The getter and setter only hold the value.
        ''' </summary>
        Private _EntityName As String = String.Empty
        <ComponentModel.Browsable(False), _
        ComponentModel.TypeConverterAttribute(GetType(ACTTableTypeConverterWithEntity)), _
        Category("ACT!")> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property

        Private _CascadingFields As String = String.Empty
        <ComponentModel.Category("Custom"), _
        ComponentModel.Browsable(True), _
        ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        System.ComponentModel.Description("Set the field to link to")> _
        Public Property CascadingFields() As String
            Get
                Return _CascadingFields
            End Get
            Set(ByVal Value As String)
                _CascadingFields = Value
            End Set
        End Property

        ''' <summary>
        ''' Read-only alias that always returns the current LinkedTable.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property ACTLookupTable() As String
            Get
                Return LinkedTable
            End Get
        End Property

        Private _LinkedTable As String = String.Empty
        <System.ComponentModel.Category("Custom"), _
        ComponentModel.Browsable(True), _
        ComponentModel.TypeConverter(GetType(ACTLinkTableList)), _
        System.ComponentModel.Description("Which table to pick from")> _
        Public Property LinkedTable() As String
            Get
                Return _LinkedTable
            End Get
            Set(ByVal Value As String)
                _LinkedTable = Value
                ' PickListTable writes the same label, so the footer shows whichever of the two
                ' was set last.
                lblTotal.Text = Value

                Invalidate()
            End Set
        End Property

        Private _PickListTable As String = String.Empty
        <System.ComponentModel.Description("Select the table to use in the cascading drop down."), System.ComponentModel.DefaultValue("")> _
        <System.ComponentModel.Category("Custom")> _
        <System.ComponentModel.Browsable(True)> _
        Public Property PickListTable() As String
            Get
                Return _PickListTable
            End Get
            Set(ByVal Value As String)
                _PickListTable = Value
                Me.lblTotal.Text = Value
                Me.Invalidate()
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property RunDesignerWizard() As Boolean
            Get
                Return _RunDesignerWizard
            End Get
            Set(ByVal Value As Boolean)
                _RunDesignerWizard = Value
            End Set
        End Property
        Private _RunDesignerWizard As Boolean = True

        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property RunDesignerWizardName() As String
            Get
                ' Fixed name string returned regardless of state.
                Return "EditorDropdownCascade"
            End Get
        End Property

        ''' <summary>
        ''' Kept only in _text and never passed to the base control.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public Overrides Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal Value As String)
                _text = Value
            End Set
        End Property
        Private _text As String = String.Empty

        ''' <summary>
        ''' Only stored; nothing in this class reads it.
        ''' </summary>
        Public Property ButtonText() As String
            Get
                Return _ButtonText
            End Get
            Set(ByVal Value As String)
                _ButtonText = Value
            End Set
        End Property
        Private _ButtonText As String = String.Empty

#End Region
#Region " Constructor "

        ''' <summary>
        ''' Same footer construction as PanelTotalGallanex. The label starts with PickListTable,
        ''' which is still empty at this point because no setter has run.
        ''' </summary>
        Public Sub New()
            lblTotal = New System.Windows.Forms.Label
            lblTotal.BorderStyle = Windows.Forms.BorderStyle.None
            lblTotal.Dock = Windows.Forms.DockStyle.Fill
            lblTotal.Size = New System.Drawing.Size(200, 25)
            lblTotal.Text = PickListTable
            lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            lblTotal.Visible = True

            pnlTotal = New System.Windows.Forms.Panel
            pnlTotal.Size = New System.Drawing.Size(200, 25)
            pnlTotal.Dock = Windows.Forms.DockStyle.Bottom
            pnlTotal.BorderStyle = Windows.Forms.BorderStyle.None
            pnlTotal.Padding = New Windows.Forms.Padding(10, 0, 10, 0)
            pnlTotal.BackColor = Colors.Lighten(Me.BackColor, -0.05)
            lblTotal.BackColor = Colors.Lighten(Me.BackColor, -0.05)
            pnlTotal.Controls.Add(lblTotal)
            lblTotal.BringToFront()

            Me.Controls.Add(pnlTotal)
            lblTotal.BringToFront()

            Me.Invalidate()
        End Sub

        ''' <summary>
        ''' Replays ControlAdded for every descendant before the control itself, so ctrl_added also
        ''' sees a combo box inside, for example, a GroupBox added here. Controls added to such a
        ''' container later are not replayed. Adding the footer in the constructor also replays its
        ''' label, which matches no handled type.
        ''' </summary>
        Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
            If e.Control.HasChildren Then
                For Each c As Windows.Forms.Control In e.Control.Controls
                    OnControlAdded(New Windows.Forms.ControlEventArgs(c))
                Next
            End If
            MyBase.OnControlAdded(e)
        End Sub

        Private Sub ComboBox1_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
            MessageBox.Show("Typical installation is strongly recommended.", "Install information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

        Private Sub UpdateCascadingDropDowns()
            Try

                Dim f As String = ""

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

#End Region
#Region " May Events "

        ''' <summary>
        ''' Same footer colour rule as in PanelTotalGallanex.
        ''' </summary>
        Private Sub Me_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.BackColorChanged
            pnlTotal.BackColor = Colors.Lighten(Me.BackColor, -0.05)
            lblTotal.BackColor = Colors.Lighten(Me.BackColor, -0.05)
        End Sub

        Private Sub Me_FontChanged(ByVal ssender As System.Object, ByVal e As System.EventArgs) Handles MyBase.FontChanged
            lblTotal.Font = Me.Font
        End Sub

        ''' <summary>
        ''' Combo boxes are hooked through SelectedIndexChanged and numeric text boxes through
        ''' TextChanged, both to the same parameterless handler; thanks to OnControlAdded this
        ''' covers nested controls too.
        ''' </summary>
        Private Sub ctrl_added(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles MyBase.ControlAdded
            Try
                If TypeOf e.Control Is ComboBoxGallanex Then
                    Dim ctrl As ComboBoxGallanex = CType(e.Control, ComboBoxGallanex)
                    AddHandler ctrl.SelectedIndexChanged, AddressOf SelectedIndexChanged
                End If
                If TypeOf e.Control Is TextBoxNumericGallanex Then
                    Dim ctrl As TextBoxNumericGallanex = CType(e.Control, TextBoxNumericGallanex)
                    AddHandler ctrl.TextChanged, AddressOf SelectedIndexChanged
                End If
            Catch ex As Exception
                LogError.Write(ex, "ctrl_added")
            End Try
        End Sub

        Private Sub SelectedIndexChanged()
            Try
                Dim dec As Decimal = 0

            Catch ex As Exception
                LogError.Write(ex, "RunTotal")
            End Try
        End Sub

#End Region
    End Class
#End Region

#Region " SplitContainerGallanex "
    ''' <summary>
    ''' SplitContainer extended with a tooltip text and a removability flag for the designer.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(Windows.Forms.SplitContainer))> _
    Public Class SplitContainerGallanex
        Inherits Windows.Forms.SplitContainer

        Public Sub New()
        End Sub

        Private _tooltip As String = String.Empty

        <System.ComponentModel.Category("Custom")> _
        <System.ComponentModel.Browsable(True)> _
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal Value As String)
                ' The text is only stored; Invalidate requests a repaint.
                _tooltip = Value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Exposed as a string but stored as a Boolean. The getter returns "True" or "False", and
        ''' the setter accepts text CBool can convert ("true", "False", "0", "1"); other text throws
        ''' InvalidCastException.
        ''' </summary>
        <System.ComponentModel.DefaultValue(True)> _
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.TypeConverter(GetType(DesignerTypeConverter))> _
        <System.ComponentModel.Category("ACT!"), System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
        Public Property ACTisRemovable() As String
            Get
                Return CStr(_ACTisRemovable)
            End Get
            Set(ByVal Value As String)
                _ACTisRemovable = CBool(Value)
            End Set
        End Property
        Private _ACTisRemovable As Boolean = True

    End Class
#End Region

End Namespace
