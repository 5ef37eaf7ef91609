' A text box built on usrTextBoxLinked, with a "..." button against its right edge that opens a
' file dialog and writes the chosen full path into Text. The constructor sizes and places the
' button. It then takes one of two branches: when DesignMode reports true it loads two marker
' bitmaps and hooks MyPaint, otherwise it hooks the button's click to the file dialog handler. The
' Resize handler keeps the button at the right edge. The other properties hold ACT! field, entity,
' security and display settings for the designer, and isLinked records whether the user chose to
' attach a shortcut or the whole file.
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports System.ComponentModel
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports Act.UI.Properties
Imports Act.Framework.Database




Namespace CustomControls

    <System.Drawing.ToolboxBitmap(GetType(TextBox))> _
    Public Class FilePickerGallanex
        Inherits usrTextBoxLinked

#Region " Properties "

        Private _ACTField As String = String.Empty
        Private _ACTBindable As Boolean = True
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _isLinked As Boolean = False
        Private _isNew As Boolean = False
        Private _ACTAskToLink As Boolean = False
        Private _tooltip As String = String.Empty

        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As Act.Framework.Database.FieldDataType
        Private _ACTSecurity As String = String.Empty
        Private _CodeSnippet As String = String.Empty


#End Region




#Region " Declarations "

        ''' <summary>
        ''' Created as a field initializer, so it already exists when the constructor body sizes and
        ''' places it.
        ''' </summary>
        Friend WithEvents btn As New Button()
        Private _EntityName As String = String.Empty
        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing


#End Region


#Region "Properties"


        <Browsable(False)> Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                ' Always returns the enum member whose value is 1, whatever ACTField or EntityName
                ' are set to.
                Return CType(1, Act.Framework.Database.FieldDataType)
            End Get
        End Property

        <DefaultValue(True)> _
        <TypeConverter(GetType(DesignerTypeConverter))> _
        <Category("ACT!"), Browsable(False), Description("Can the end-user remove this control from the form.")> _
        Public Property ACTisRemovable() As String
            Get
                ' The property is a String over a Boolean field. The getter turns the field into
                ' "True" or "False", and the setter converts the text back, so text VB cannot read
                ' as a Boolean throws InvalidCastException.
                Return _ACTisRemovable
            End Get
            Set(ByVal Value As String)
                _ACTisRemovable = Value
            End Set
        End Property

        <Browsable(True)> _
        <Category("ACT!")> _
        <TypeConverter(GetType(ACTCustomTableFieldList))> _
        <Description("Set the ACT! field ")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property

        <Description("The users and/or teams which have privileges to this feild")> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
        <Browsable(True)> _
        <Category("ACT!")> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal Value As String)
                _ACTSecurity = Value
            End Set
        End Property

        <Browsable(True)> _
        <Category("Custom")> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
        <Description("Open the code editor.")> _
        Public Property CodeSnippet() As String
            Get
                Return _CodeSnippet
            End Get
            Set(ByVal Value As String)
                _CodeSnippet = Value
            End Set
        End Property

        <Browsable(False), Description("Is this Bindable ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal Value As Boolean)
                _ACTBindable = Value
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "Text"
            End Get
        End Property

        <Browsable(False)> Public Property isEnabled As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                ' Disabling copies the parent's background, so the control must already sit on a
                ' parent when this is set to False, otherwise Me.Parent is Nothing and the access
                ' throws. Enabling always sets white rather than restoring an earlier colour.
                If value = False Then
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()
            End Set
        End Property

        <Browsable(False)> Public Property isVisible As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property

        <Browsable(False)> Public Property isLinked As Boolean
            Get
                Return _isLinked
            End Get
            Set(ByVal value As Boolean)
                _isLinked = value
            End Set
        End Property

        <Browsable(False)> Public Property isNew As Boolean
            Get
                Return _isNew
            End Get
            Set(ByVal value As Boolean)
                _isNew = value
            End Set
        End Property

        ''' <summary>
        ''' When True, each accepted file choice asks the user to pick a shortcut (Yes sets isLinked
        ''' True) or the whole file (No sets it False). When False, isLinked is left as it was.
        ''' </summary>
        <Browsable(True)> _
        <Category("Custom")> _
        Public Property ACTAskToLink As Boolean
            Get
                Return _ACTAskToLink
            End Get
            Set(ByVal value As Boolean)
                _ACTAskToLink = value
            End Set
        End Property


        <Browsable(True)> _
        <Category("ACT!")> _
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal Value As String)
                _EntityName = Value
            End Set
        End Property

        <Browsable(True)> _
        <Category("Custom")> _
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

#End Region

        Public Sub New()


            LinkType = LinkTypes.File 'Honesty this should be a file link becouse its a file 3/03/12
            btn.Text = "..."
            ' The button is square and two pixels shorter than the text box, so a 20-pixel-high
            ' box gives an 18 by 18 button.
            btn.Size = New Size(Me.Height - 2, Me.Height - 2)

            ' Add a button to the control
            Me.Controls.Add(btn)

            ' The button sits 3 pixels in from the right edge and one pixel up. A 150-wide box
            ' with an 18-wide button puts it at x = 150 - 18 - 3 = 129, y = -1.
            btn.Location = New Point(Me.Width - btn.Width - 3, -1)
            btn.Visible = True
            btn.BringToFront()

            If (Me.DesignMode = True) Then
                imgNotEnabled = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))
                imgNotVisible = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))
                ' Fuchsia pixels become transparent so only the marker shape is drawn. UserPaint
                ' is set so the Paint handler is raised for this text box.
                imgNotEnabled.MakeTransparent(Color.Fuchsia)
                imgNotVisible.MakeTransparent(Color.Fuchsia)
                Me.SetStyle(ControlStyles.UserPaint, True)
                AddHandler Me.Paint, AddressOf MyPaint
            Else
                AddHandler btn.Click, AddressOf TextBoxFilePicker_ButtonClick
            End If

        End Sub


#Region "Events"

        ''' <summary>
        ''' On OK, the handler optionally asks how to attach the file and then writes the full path
        ''' into Text. Cancel leaves both Text and isLinked untouched.
        ''' </summary>
        Private Sub TextBoxFilePicker_ButtonClick(ByVal sender As Object, ByVal e As EventArgs)


            Try

                Dim fdlg As New OpenFileDialog()
                If (fdlg.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                    If ACTAskToLink = True Then
                        Dim sMessage As String = "Do you want to attach the shortcut?" & vbCr & vbCr _
& "YES = Attaches the shortcut of the file." & vbCr _
& "NO = Attaches the entire file."
                        If MessageBox.Show(sMessage, "Attach", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                            isLinked = True
                        Else
                            isLinked = False
                        End If
                    End If

                    Me.Text = fdlg.FileName

                End If
            Catch ex As Exception
                ' Any exception from the dialog or the prompt is logged under this handler's name
                ' and swallowed rather than passed to the caller.
                LogError.Write(ex, "TextBoxFilePicker_ButtonClick")
            End Try

        End Sub

        ''' <summary>
        ''' Each marker goes at the bottom-right of the clip rectangle, computed from its size only:
        ''' a 100 by 20 clip and a 16 by 16 image give (84, 4). Both markers share that corner, so
        ''' the blue one is drawn over the red one when both flags are False.
        ''' </summary>
        Protected Sub MyPaint(ByVal sender As Object, ByVal e As PaintEventArgs)
            ' Me Is Not Enabled


            If (isEnabled = False) Then
                e.Graphics.DrawImage(Me.imgNotEnabled, e.ClipRectangle.Width - Me.imgNotEnabled.Width, e.ClipRectangle.Height - Me.imgNotEnabled.Height)
            End If
            If (isVisible = False) Then
                e.Graphics.DrawImage(Me.imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
            End If
        End Sub

        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Sub MyBase_Resize() Handles Me.Resize
            ' Only the position is recomputed. The button keeps the size set in the constructor,
            ' so a change in height does not resize it.
            btn.Location = New Point(Me.Width - btn.Width - 3, -1)
        End Sub

#End Region
    End Class
End Namespace
