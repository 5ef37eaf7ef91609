' Shows a table name in a shaded strip docked along the panel's bottom, and listens to the combo
' boxes and numeric text boxes placed inside the panel. The base constructor gives the panel its
' orange back color and a hidden Clear button; this constructor then builds the strip. The
' LinkedTable and PickListTable setters both write into the strip's label, so the label shows
' whichever of the two was set last. OnControlAdded raises ControlAdded again for nested children,
' which lets ctrl_added attach the shared SelectedIndexChanged handler to matching controls at any
' depth. Changes to the panel's back color and font are copied onto the strip so it stays in step
' with the panel.
Imports System.ComponentModel
Imports Gallanex.Common.Utilities

Namespace CustomControls

    <ToolboxBitmap(GetType(DevExpress.XtraBars.PopupMenu))>
    Public Class PanelCascadeGallanex : Inherits PanelGallanex

#Region "Properties"

        Private _LinkedTable As String = String.Empty
        Private _CascadingFields As String = String.Empty
        Private _PickListTable As String = String.Empty
        Private _RunDesignerWizard As Boolean = True
        Private _text As String = String.Empty
        Private _ButtonText As String = String.Empty
        Private _EntityName As String = String.Empty

        <Browsable(False)>
        <Category("ACT!")>
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
        Public Property EntityName As String
            Get
                Return _EntityName
            End Get
            Set(value As String)
                _EntityName = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as a plain string; the custom UITypeEditor only shapes how the value is edited at
        ''' design time, and nothing in this class parses it.
        ''' </summary>
        <Category("Custom")>
        <Browsable(True)>
        <Description("Set the field to link to")>
        <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
        Public Property CascadingFields As String
            Get
                Return _CascadingFields
            End Get
            Set(value As String)
                _CascadingFields = value
            End Set
        End Property

        ''' <summary>
        ''' Read-only alias that returns LinkedTable unchanged, so it follows every change to that
        ''' property.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property ACTLookupTable As String
            Get
                Return LinkedTable
            End Get
        End Property

        <Category("Custom")>
        <Browsable(True)>
        <Description("Which table to pick from")>
        <TypeConverter(GetType(ACTLinkTableList))>
        Public Property LinkedTable As String
            Get
                Return _LinkedTable
            End Get
            Set(value As String)
                _LinkedTable = value
                ' Writes to the same label as PickListTable; setting LinkedTable to "Orders" after
                ' PickListTable was set replaces the label text with "Orders".
                lblTotal.Text = value
                Invalidate()
            End Set
        End Property

        <Browsable(True)>
        <Category("Custom")>
        <DefaultValue("")>
        <Description("Select the table to use in the cascading drop down.")>
        Public Property PickListTable As String
            Get
                Return _PickListTable
            End Get
            Set(value As String)
                _PickListTable = value
                lblTotal.Text = value
                Invalidate()
            End Set
        End Property

        <Browsable(False)>
        Public Property RunDesignerWizard As Boolean
            Get
                Return _RunDesignerWizard
            End Get
            Set(value As Boolean)
                _RunDesignerWizard = value
            End Set
        End Property

        <Browsable(False)>
        Public ReadOnly Property RunDesignerWizardName As String
            Get
                Return "EditorDropdownCascade"
            End Get
        End Property

        ''' <summary>
        ''' Overrides Text again and keeps the value in this class's own field; unlike the base
        ''' version, it does not call Invalidate.
        ''' </summary>
        <Browsable(False)>
        Public Overrides Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value
            End Set
        End Property

        Public Property ButtonText As String
            Get
                Return _ButtonText
            End Get
            Set(value As String)
                _ButtonText = value
            End Set
        End Property

#End Region

        Public Sub New()
            ' lblTotal and pnlTotal are declared in PanelGallanex but left as Nothing there, so
            ' this constructor must create them before the color and font handlers touch them.
            lblTotal = New Label
            lblTotal.BorderStyle = BorderStyle.None
            lblTotal.Dock = DockStyle.Fill
            lblTotal.Size = New Size(200, 25)
            ' Field initializers have already run by this point, so PickListTable is still
            ' String.Empty and the label starts blank until a table is set.
            lblTotal.Text = PickListTable
            lblTotal.TextAlign = ContentAlignment.MiddleRight
            lblTotal.Visible = True

            pnlTotal = New Panel
            pnlTotal.Size = New Size(200, 25)
            pnlTotal.Dock = DockStyle.Bottom
            pnlTotal.BorderStyle = BorderStyle.None
            ' The 10-pixel left and right padding insets the Fill-docked label, so its
            ' right-aligned text stays 10 pixels clear of the panel edge.
            pnlTotal.Padding = New Padding(10, 0, 10, 0)

            ' The base constructor set BackColor before this strip existed, and BackColorChanged
            ' will not fire for that value again, so the strip colors are set by hand here with
            ' the same -0.05 factor that Me_BackColorChanged uses.
            pnlTotal.BackColor = Colors.Lighten(Me.BackColor, -0.05)
            lblTotal.BackColor = Colors.Lighten(Me.BackColor, -0.05)

            pnlTotal.Controls.Add(lblTotal)
            lblTotal.BringToFront()
            ' Adding pnlTotal raises ControlAdded, and OnControlAdded also raises it for the
            ' lblTotal inside it; ctrl_added ignores both because neither is a combo box or a
            ' numeric text box.
            Me.Controls.Add(pnlTotal)
            lblTotal.BringToFront()
            Invalidate()
        End Sub

        ''' <summary>
        ''' Raises ControlAdded for each child of an added control before raising it for the control
        ''' itself, recursing through every level, so handlers on this panel also see controls
        ''' nested in containers. Only children present at the moment of adding are covered; a
        ''' control added later to a nested container is not reported here.
        ''' </summary>
        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            If e.Control.HasChildren Then
                For Each ctl As Control In e.Control.Controls
                    OnControlAdded(New ControlEventArgs(ctl))
                Next
            End If
            MyBase.OnControlAdded(e)
        End Sub

#Region "Cascade Tasks"

        Private Sub ComboBox1_DropDown(sender As Object, e As EventArgs)

            MessageBox.Show("Typical installation is strongly recommended.",
                            "Install information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

        Private Sub UpdateCascadingDropDowns()

            Try

                Dim aaa As String = ""

            Catch ex As Exception

                Throw ex
            End Try

        End Sub

#End Region

#Region "Total Properties"
        ''' <summary>
        ''' Recomputes both strip colors from the new panel color, passing -0.05 to Colors.Lighten
        ''' for each, so the strip tracks every later color change.
        ''' </summary>
        Private Sub Me_BackColorChanged(sender As Object, e As EventArgs) Handles MyBase.BackColorChanged
            pnlTotal.BackColor = Colors.Lighten(Me.BackColor, -0.05)
            lblTotal.BackColor = Colors.Lighten(Me.BackColor, -0.05)
        End Sub

        ''' <summary>
        ''' Only the label follows the panel font; pnlTotal keeps its fixed 25-pixel height.
        ''' </summary>
        Private Sub Me_FontChanged(ssender As Object, e As EventArgs) Handles MyBase.FontChanged
            lblTotal.Font = Me.Font
        End Sub

        ''' <summary>
        ''' Runs for direct children and, through OnControlAdded, for nested ones. Selection changes
        ''' on ComboBoxGallanex and text changes on TextBoxNumericGallanex both go to the same
        ''' parameterless handler, which VB accepts through relaxed delegate conversion. Nothing
        ''' detaches these handlers, so a control that is added twice is hooked twice.
        ''' </summary>
        Private Sub ctrl_added(sender As Object, e As ControlEventArgs) Handles Me.ControlAdded

            Try
                If TypeOf e.Control Is ComboBoxGallanex Then
                    Dim cbx As ComboBoxGallanex = DirectCast(e.Control, ComboBoxGallanex)
                    AddHandler cbx.SelectedIndexChanged, AddressOf SelectedIndexChanged
                End If

                If TypeOf e.Control Is TextBoxNumericGallanex Then
                    Dim txt As TextBoxNumericGallanex = DirectCast(e.Control, TextBoxNumericGallanex)
                    AddHandler txt.TextChanged, AddressOf SelectedIndexChanged
                End If


            Catch ex As Exception
                ' The error is logged and not rethrown, so a failure while hooking one control
                ' does not stop that control from being added.
                LogError.Write(ex, "ctrl_added")
            End Try
        End Sub

        Private Sub SelectedIndexChanged()
            Try

                Dim total As Decimal = 0

            Catch ex As Exception
                LogError.Write(ex, "RunTotal")
            End Try
        End Sub
#End Region

    End Class
End Namespace
