' Windows Forms controls with extra designer properties for ACT! form layouts.
' GroupBoxDotNetGallanex is a DotNetBar GroupPanel with one optional button that, after a Yes
' answer, clears every child control that exposes an ACTPropertyName property and then revalidates
' the form. TabControlGallanex is a standard TabControl that can hide its tab headers at run time,
' draws its own titles when the tabs sit on the left or right, and strips the default padding from
' added pages. TabControlPagerGallanex builds on a TabControlGallanex and renames its first two
' default pages. TabControlWindowsGallanex keeps only the ACT! and tooltip properties on a plain
' TabControl.
Imports DevComponents.DotNetBar.Controls
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Metro
Imports Gallanex.Common.Utilities

Namespace CustomControls

    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.GroupBox))> _
    Public Class GroupBoxDotNetGallanex
        Inherits GroupPanel

        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As Act.Framework.Database.FieldDataType
        Private _tooltip As String = String.Empty
        Private _headertext As String = String.Empty
        Private _BackColorWebTop As Color
        Private _BackColorWebBottom As Color

        Private _ShowClearButton As Boolean = False
        Private _ShowMiniClearButton As Boolean = False
        ''' <summary>
        ''' A single button shared by ShowClearButton and ShowMiniClearButton, so whichever property
        ''' was set last decides its text, size and visibility. It is created hidden in the
        ''' constructor and added to this panel's own Controls.
        ''' </summary>
        Friend WithEvents btnClear As Button

        Public Sub New()
            MyBase.New()
            Me.HeaderText = "Group header"
            Me.BackColor = Color.Transparent
            ' Both gradient colours are the same, so the panel background shows as one flat
            ' colour.
            Me.Style.BackColor = Color.FromArgb(153, 204, 255)
            Me.Style.BackColor2 = Color.FromArgb(153, 204, 255)

            Me.Style.CornerType = eCornerType.Square

            btnClear = New Button
            btnClear.Size = New System.Drawing.Size(50, 20)
            btnClear.Text = "Clear"
            btnClear.FlatStyle = FlatStyle.Flat
            btnClear.Visible = False

            Controls.Add(btnClear)
        End Sub

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.Category("Custom")>
        Public Property ShowClearButton As Boolean
            Get
                Return _ShowClearButton
            End Get
            Set(ByVal Value As Boolean)
                ' The button is reset to full size and text on every set, even when hiding it.
                ' This undoes any earlier mini styling. Its x position is Width - 50 - 8; a
                ' 300-pixel-wide panel puts it at x = 242.
                _ShowClearButton = Value
                btnClear.Text = "Clear"
                btnClear.ResetFont()
                btnClear.Size = New System.Drawing.Size(50, 20)
                btnClear.Location = New System.Drawing.Point(Me.Width - btnClear.Width - 8, 2)
                btnClear.Visible = Value
                Invalidate()
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.Category("Custom")>
        Public Property ShowMiniClearButton As Boolean
            Get
                Return _ShowMiniClearButton
            End Get
            Set(ByVal Value As Boolean)
                ' Setting this to False after ShowClearButton was True hides the shared button as
                ' well, because both properties drive the same control. The 10 by 10 button on a
                ' 300-pixel-wide panel sits at x = 300 - 10 - 8 = 282.
                _ShowMiniClearButton = Value
                btnClear.Text = "x"
                btnClear.Font = New Font(btnClear.Font.FontFamily, 6, FontStyle.Bold)
                btnClear.Width = 10
                btnClear.Height = 10
                btnClear.Location = New System.Drawing.Point(Me.Width - btnClear.Width - 8, 2)
                btnClear.Visible = Value
                Invalidate()
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.Category("Custom")>
        Public Property HeaderText As String
            Get
                ' If no header text was stored, the getter falls back to the control's Text. Once
                ' a value has been stored, it is returned even if Text is later changed directly.
                If _headertext = String.Empty Then
                    Return Me.Text
                Else
                    Return _headertext
                End If

            End Get
            Set(value As String)
                ' An empty value is ignored, so the header cannot be cleared through this
                ' property. The stored value and Text are changed only together.
                If value <> String.Empty Then
                    Me.Text = value
                    _headertext = value
                End If
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.Category("Custom")>
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = value
            End Set
        End Property

        <System.ComponentModel.Category("Custom")>
        <System.ComponentModel.Browsable(True)>
        Public Property BackColorWebTop As Color
            Get
                Return _BackColorWebTop
            End Get
            Set(value As Color)
                _BackColorWebTop = value
            End Set
        End Property

        <System.ComponentModel.Category("Custom")>
        <System.ComponentModel.Browsable(True)>
        Public Property BackColorWebBottom As Color
            Get
                Return _BackColorWebBottom
            End Get
            Set(value As Color)
                _BackColorWebBottom = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property ACTFieldType As Act.Framework.Database.FieldDataType
            Get
                ' This is a constant. The field _ACTFieldType is never consulted.
                Return Act.Framework.Database.FieldDataType.Invisible
            End Get
        End Property

        <Category("ACT!")>
        <DefaultValue(True)>
        <Browsable(False)>
        <Description("Can the end-user remove this control from the form.")>
        <TypeConverter(GetType(DesignerTypeConverter))>
        Public Property ACTisRemovable() As String
            Get
                ' The Boolean field is exposed as a String. The getter converts True or False to
                ' text. The setter relies on late-bound conversion, so a string that is not a
                ' Boolean literal raises a cast error.
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value

            End Set
        End Property

        Private Sub Me_Resize(sender As Object, e As EventArgs) Handles Me.Resize
            ' Keeps the button pinned 8 pixels from the right edge and 2 pixels from the top
            ' whenever the panel is resized, using whatever size the button currently has.
            btnClear.Location = New System.Drawing.Point(Me.Width - btnClear.Width - 8, 2)
        End Sub


        Private Sub btnClear_click(sender As System.Object, e As EventArgs) Handles btnClear.Click
            Try
                ' The No button is the default (Button2), so pressing Enter leaves the fields
                ' untouched.
                Dim result = MessageBox.Show("Clear all the fields in this panel?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If result = DialogResult.Yes Then

                    ' The loop also reaches btnClear itself. Like any control without an
                    ' ACTPropertyName property, it ends up with an empty FieldType and is skipped.
                    For Each controlInside As Object In Me.Controls
                        Dim FieldType As String = String.Empty

                        If TypeDescriptor.GetProperties(controlInside)("ACTPropertyName") IsNot Nothing Then
                            ' ACTPropertyName is read through TypeDescriptor. Any control class
                            ' that declares it takes part, with no shared base type or interface.
                            FieldType = CStr(TypeDescriptor.GetProperties(controlInside)("ACTPropertyName").GetValue(controlInside))
                        End If

                        ' The match is case-insensitive because the name is upper-cased before the
                        ' Select Case.
                        FieldType = FieldType.ToUpper

                        Select Case FieldType
                            Case Is = "VALUE"
                                ' These assignments are late-bound on Object. If a control names a
                                ' property it does not actually have, an exception is thrown, the
                                ' loop stops part way through, and the error is logged below.
                                controlInside.Value = 0
                            Case Is = "TEXT"
                                controlInside.Text = String.Empty
                            Case Is = "CHECKED"
                                controlInside.checked = False
                            Case Is = "TEXTRTF"
                                controlInside.TextRTF = String.Empty
                            Case Is = "DATEVALUE"
                                controlInside.DateValue = DBNull.Value
                            ' A non-empty name that matches no case also falls through with
                            ' nothing done.
                            Case Is = String.Empty
                                Continue For

                        End Select

                    Next

                    ' Runs validation on the whole form, not just this panel, so that validators
                    ' see the cleared values. A panel that is not on a form makes FindForm return
                    ' Nothing, and that error is caught and logged.
                    Me.FindForm.ValidateChildren()
                End If

            Catch ex As Exception
                LogError.Write(ex, "btnClear_click")
            End Try

        End Sub
    End Class


    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TabControl))> _
    Public Class TabControlPagerGallanex
        Inherits Gallanex.Common.Classes.CustomControls.TabControlGallanex

        Private _RunDesignerWizard As Boolean = True
        Public Sub New()
            MyBase.New()
            Me.Width = 500
            Me.Height = 200

        End Sub

        ''' <summary>
        ''' Only stored here. RunDesignerWizardName supplies a fixed editor name alongside it.
        ''' </summary>
        Public Property RunDesignerWizard As Boolean
            Get
                Return _RunDesignerWizard
            End Get
            Set(value As Boolean)
                _RunDesignerWizard = value
            End Set
        End Property

        Public ReadOnly Property RunDesignerWizardName As String
            Get
                Return "EditorTabControlDropdown"
            End Get
        End Property
    End Class

    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TabControl))> _
    Public Class TabControlGallanex
        Inherits System.Windows.Forms.TabControl
        Private _ACTisRemovable As Boolean = True
        Private _tooltip As String = String.Empty
        Private _ACTSecurity As String = String.Empty
        ''' <summary>
        ''' _TabsHidden records whether _SavedItemSize and _SavedSizeMode hold the real header
        ''' layout. This prevents a second hide from overwriting them with the collapsed size.
        ''' </summary>
        Private _ShowTabsHeader As Boolean = True
        Private _TabsHidden As Boolean = False
        Private _SavedItemSize As System.Drawing.Size = System.Drawing.Size.Empty
        Private _SavedSizeMode As TabSizeMode = TabSizeMode.Normal

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.Category("Custom")>
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = value
                Invalidate()
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.Category("Custom")>
        Public ReadOnly Property TabPagesGallanex As System.Windows.Forms.TabControl.TabPageCollection
            Get
                Return MyBase.TabPages
            End Get
        End Property

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.Category("Custom")>
        Public Property ShowTabs As Boolean
            Get
                Return _ShowTabsHeader
            End Get
            Set(value As Boolean)
                ' In design mode only the flag is stored, so the designer keeps showing the tabs.
                ' The headers collapse only at run time.
                _ShowTabsHeader = value
                If Not Me.DesignMode Then
                    If value = False Then
                        ' The real size and mode are saved only on the first hide. Without this
                        ' guard, setting False twice would save the 0 by 1 size and could never
                        ' restore the headers.
                        If Not _TabsHidden Then
                            _SavedItemSize = Me.ItemSize
                            _SavedSizeMode = Me.SizeMode
                            _TabsHidden = True
                        End If
                        ' A fixed 0 by 1 item size collapses the header strip while the pages
                        ' remain selectable in code.
                        Me.ItemSize = New System.Drawing.Size(0, 1)
                        Me.SizeMode = TabSizeMode.Fixed
                    Else
                        ' Restoring happens only if a hide was recorded, so setting True on a
                        ' control that never hid its tabs leaves ItemSize and SizeMode alone.
                        If _TabsHidden Then
                            Me.ItemSize = _SavedItemSize
                            Me.SizeMode = _SavedSizeMode
                            _TabsHidden = False
                        End If
                        ' The region is cleared on every show, whether or not tabs were hidden.
                        Me.Region = Nothing
                    End If
                    Me.Invalidate()
                End If
            End Set
        End Property

        <System.ComponentModel.Browsable(False)>
        <System.ComponentModel.Category("Custom")>
        Public Shadows Property ShowCloseButton As Boolean
            Get
                ' These Shadows properties hide inherited or designer-expected members. Their
                ' getters return constants and their setters discard the value, so assignments
                ' from serialized designer code compile and run with no effect.
                Return False
            End Get
            Set(value As Boolean)

            End Set
        End Property
        <System.ComponentModel.Browsable(False)>
        <System.ComponentModel.Category("Custom")>
        Public Shadows Property FirstTabOffset As Integer
            Get
                Return 3
            End Get
            Set(value As Integer)

            End Set
        End Property
        <System.ComponentModel.Browsable(False)>
        <System.ComponentModel.Category("Custom")>
        Public Shadows Property UseVisualStyleBackColor As Boolean
            Get
                Return False
            End Get
            Set(value As Boolean)

            End Set
        End Property
        <System.ComponentModel.Browsable(False)>
        <System.ComponentModel.Category("Custom")>
        Public Shadows Property UseCompatibleTextRendering As Boolean
            Get
                Return False
            End Get
            Set(value As Boolean)

            End Set
        End Property

        <System.ComponentModel.Browsable(False)>
        <System.ComponentModel.Category("Custom")>
        Public Shadows Property VisualStyle As Object
            Get
                Return Nothing
            End Get
            Set(value As Object)

            End Set
        End Property

        <System.ComponentModel.Browsable(False)>
        <System.ComponentModel.Category("Custom")>
        Public Shadows Property OfficeColorScheme As Object
            Get
                Return Nothing
            End Get
            Set(value As Object)

            End Set
        End Property


        <Category("ACT!")>
        <DefaultValue(True)>
        <Browsable(False)>
        <Description("Can the end-user remove this control from the form.")>
        <TypeConverter(GetType(DesignerTypeConverter))>
        Public Property ACTisRemovable() As String
            Get
                ' Same String-over-Boolean conversion as in GroupBoxDotNetGallanex: a setter value
                ' must be a valid Boolean string.
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value

            End Set
        End Property

        <Category("ACT!")>
        <Browsable(True)>
        <Description("The users and/or teams which have privileges access this tab")>
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value

            End Set
        End Property
        'Get Set (TabAlignment) 
        '.Top, .Bottom, .Left, .Right 
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.Description("The tab Alignment ( Top, Bottom, Left, Right)")>
        <System.ComponentModel.Category("Custom")>
        Public Property TabAlignment As System.Windows.Forms.TabAlignment
            Get
                Return MyBase.Alignment
            End Get
            Set(ByVal value As System.Windows.Forms.TabAlignment)
                ' Alignment is applied first, so the layout check below reads the new value.
                MyBase.Alignment = value
                If Not Me.DesignMode Then Me.Invalidate()
                ' Vertical tabs get a fixed 30 by 120 item size and are owner-drawn so that their
                ' titles are painted by TabControl1_DrawItem.
                If MyBase.Alignment = System.Windows.Forms.TabAlignment.Left Or MyBase.Alignment = System.Windows.Forms.TabAlignment.Right Then
                    MyBase.SizeMode = TabSizeMode.Fixed
                    MyBase.ItemSize = New System.Drawing.Size(30, 120)
                    MyBase.DrawMode = TabDrawMode.OwnerDrawFixed
                    ' Removing the handler before adding it keeps exactly one subscription,
                    ' however many times Left or Right is assigned. Otherwise each repeat would
                    ' draw the title again.
                    RemoveHandler DrawItem, AddressOf TabControl1_DrawItem
                    AddHandler DrawItem, AddressOf TabControl1_DrawItem
                Else
                    ' Top and Bottom return to normal sizing with system drawing. ItemSize is
                    ' still set to 120 by 30, and the custom painter is detached.
                    MyBase.SizeMode = TabSizeMode.Normal
                    MyBase.ItemSize = New System.Drawing.Size(120, 30)
                    MyBase.DrawMode = TabDrawMode.Normal
                    RemoveHandler DrawItem, AddressOf TabControl1_DrawItem
                End If

            End Set
        End Property
        Public Sub New()
            MyBase.New()
            ' Drag and drop is enabled on every instance; this class has no handlers for it.
            MyBase.AllowDrop = True

            If Not Me.DesignMode Then
            End If
        End Sub
        ''' <summary>
        ''' Paints only the title text in black, 3 pixels in from the left of the tab bounds and
        ''' centred vertically. No background or selection highlight is drawn. It is attached only
        ''' while the alignment is Left or Right.
        ''' </summary>
        Private Sub TabControl1_DrawItem(ByVal sender As Object, _
                                         ByVal e As System.Windows.Forms.DrawItemEventArgs)
            ' All locals are Object, so MeasureString, DrawString and the arithmetic are resolved
            ' at run time.
            Dim g As Object = e.Graphics
            Dim _TabTitle As Object = Me.TabPages(e.Index).Text
            Dim _StringSize As Object = g.MeasureString(_TabTitle, Me.Font)

            Dim _X As Object = e.Bounds.Left + 3
            ' Vertical centring example: with bounds Top 10, Height 30 and a measured text height
            ' of 14, Y = 10 + (30 - 14) / 2 = 18.
            Dim _Y As Object = e.Bounds.Top + (e.Bounds.Height - _StringSize.Height) / 2

            g.DrawString(_TabTitle, Me.Font, Brushes.Black, _X, _Y)

        End Sub
        ''' <summary>
        ''' Runs for every control added, including pages the designer creates. The Catch block is
        ''' empty, so any failure here is swallowed silently.
        ''' </summary>
        Private Sub me_ControlAdded(sender As Object, e As ControlEventArgs) Handles Me.ControlAdded
            Try
                If TypeOf e.Control Is TabPage Then

                    Dim page As TabPage = CType(e.Control, TabPage)

                    ' Padding.All returns 3 only when all four sides are 3, which matches the
                    ' TabPage default. Pages with any other or uneven padding keep it.
                    If page.Padding.All = 3 Then
                        page.Padding = New Padding(0)
                    End If
                    ' The check compares the runtime type name as a string. Only an instance of
                    ' TabControlPagerGallanex renames pages named TabPage1 and TabPage2; a class
                    ' derived from it with another name does not.
                    If Me.GetType.Name = "TabControlPagerGallanex" And page.Name = "TabPage1" Then
                        page.Name = "Layout1"
                        page.Text = "Layout1"
                    End If
                    If Me.GetType.Name = "TabControlPagerGallanex" And page.Name = "TabPage2" Then
                        page.Name = "Layout2"
                        page.Text = "Layout2"
                    End If
                End If
            Catch ex As Exception
            End Try
        End Sub

    End Class

    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TabControl))> _
    Public Class TabControlWindowsGallanex
        Inherits System.Windows.Forms.TabControl
        ''' <summary>
        ''' This plain TabControl variant repeats the ACT!, security and tooltip properties. It has
        ''' no header hiding, owner drawing or page adjustments.
        ''' </summary>
        Private _ACTisRemovable As Boolean = True
        Private _tooltip As String = String.Empty
        Private _ACTSecurity As String = String.Empty


        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.Category("Custom")>
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = value
                Invalidate()
            End Set
        End Property
        <Category("ACT!")>
        <DefaultValue(True)>
        <Browsable(False)>
        <Description("Can the end-user remove this control from the form.")>
        <TypeConverter(GetType(DesignerTypeConverter))>
        Public Property ACTisRemovable() As String
            Get
                ' Same String-over-Boolean conversion as the other ACTisRemovable properties.
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value

            End Set
        End Property

        <Category("ACT!")>
        <Browsable(True)>
        <Description("The users and/or teams which have privileges access this tab")>
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value

            End Set
        End Property

        Public Sub New()
            MyBase.New()
            ' Drag and drop is enabled, as in TabControlGallanex, with no handlers in this class.
            MyBase.AllowDrop = True

            If Not Me.DesignMode Then
            End If
        End Sub


    End Class

End Namespace
