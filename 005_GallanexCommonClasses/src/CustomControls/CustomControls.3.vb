' Defines designer-facing wrappers around Windows Forms types: a decimal text box, a timer, a
' tooltip, tree types and a panel that hosts a web browser, plus two file-name editors for picking
' DLLs. Most wrappers expose ACTisRemovable as a String in the property grid while storing it in a
' Boolean field, converting with CStr on read and CBool on write. The decimal text box handles
' Ctrl+V, Ctrl+C and Ctrl+X itself on KeyUp, and any exception there is logged rather than raised.
' Both editors open their file dialog in a Plugins folder under the application's startup path.
Option Strict On
Imports System.ComponentModel
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports System.Windows.Forms.Design
Imports System.Windows.Forms

Namespace CustomControls

    <Drawing.ToolboxBitmap(GetType(Janus.Windows.GridEX.EditControls.NumericEditBox))> _
    Public Class TextBoxDecimalGallanex
        Inherits textboxnumericGallanex

        Public Sub New()
            ' Tells the inherited numeric box which field data type it holds; set in the
            ' constructor so it is in place before any binding reads it.
            Me.ACTFieldType = Database.FieldDataType.Decimal
        End Sub

        ''' <summary>
        ''' Reacts on key release, not key press, and marks each handled shortcut as handled so the
        ''' key is treated as dealt with here.
        ''' </summary>
        Private Sub Text_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
            Try
                ' In the designer no clipboard work is done, so shortcuts typed while the form is
                ' being designed cannot change the stored Text.
                If Me.DesignMode Then
                    e.Handled = True
                    Return
                End If
                If (e.KeyCode = Keys.V And e.Modifiers = Keys.Control) Then
                    ' Paste replaces the whole Text with the clipboard text rather than inserting
                    ' at the caret; pasting "12.5" into "100" with the caret anywhere leaves
                    ' "12.5", and the caret is then moved to the end.
                    Me.Text = Clipboard.GetText
                    Me.SelectionStart = Me.Text.Length
                    e.Handled = True
                End If
                If (e.KeyCode = Keys.C And e.Modifiers = Keys.Control) Then
                    ' Copying with nothing selected leaves the clipboard unchanged, though the key
                    ' is still marked handled.
                    If Me.SelectedText <> String.Empty Then
                        Clipboard.SetText(Me.SelectedText)
                    End If
                    e.Handled = True
                End If
                If (e.KeyCode = Keys.X And e.Modifiers = Keys.Control) Then
                    If Me.SelectedText <> String.Empty Then Clipboard.SetText(Me.SelectedText)
                    ' The selection start is saved before Text is reassigned, because reassigning
                    ' Text moves the caret; after cutting "23" from "1234" with the selection
                    ' starting at 1, Text is "14" and the caret goes back to 1.
                    Dim рСтартПозиция As Integer = Me.SelectionStart
                    ' With nothing selected the text and the clipboard are left as they are, and
                    ' only the caret reset happens.
                    If Me.SelectedText.Length <> 0 Then
                        Me.Text = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength)
                    End If
                    Me.SelectionStart = рСтартПозиция
                    e.Handled = True
                End If
            Catch ex As Exception : LogError.Write(ex, "Text_KeyUp")
            End Try
        End Sub
    End Class

    <Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Timer))> _
    Public Class TimerGallanex
        Inherits System.Windows.Forms.Timer

        ''' <summary>
        ''' The Boolean behind the string-typed ACTisRemovable property; it starts True, matching
        ''' the DefaultValue attribute.
        ''' </summary>
        Private _ACTisRemovable As Boolean = True
        Private _tooltip As String = String.Empty

        <Browsable(True), Category("Custom")> _
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
            End Set
        End Property

        <Category("ACT!")> _
        <DefaultValue(True)> _
        <Browsable(False)> _
        <Description("Can the end-user remove this control from the form.")> _
        <TypeConverterAttribute(GetType(DesignerTypeConverter))> _
        Public Property ACTisRemovable() As String
            Get
                Return CStr(_ACTisRemovable)
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = CBool(value)
            End Set
        End Property
    End Class

    <Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ToolTip))> _
    Public Class TooltipGallanex
        Inherits System.Windows.Forms.ToolTip
        ''' <summary>
        ''' Same String-over-Boolean pattern as the timer: the field starts True and the property
        ''' converts with CStr and CBool.
        ''' </summary>
        Private _ACTisRemovable As Boolean = True
        Private _tooltip As String = String.Empty

        <Browsable(True), Category("Custom")> _
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
            End Set
        End Property

        <Category("ACT!")> _
        <DefaultValue(True)> _
        <Browsable(False)> _
        <Description("Can the end-user remove this control from the form.")> _
        <TypeConverterAttribute(GetType(DesignerTypeConverter))> _
        Public Property ACTisRemovable() As String
            Get
                Return CStr(_ACTisRemovable)
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = CBool(value)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A tree node carrying only the ACTisRemovable flag, with the same True default and the same
    ''' string conversion as the other wrappers.
    ''' </summary>
    <Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TreeNode))> _
    Public Class TreeNodeGallanex
        Inherits System.Windows.Forms.TreeNode

        Private _ACTisRemovable As Boolean = True

        <Category("ACT!")> _
        <DefaultValue(True)> _
        <Browsable(False)> _
        <Description("Can the end-user remove this control from the form.")> _
        <TypeConverterAttribute(GetType(DesignerTypeConverter))> _
        Public Property ACTisRemovable() As String
            Get
                Return CStr(_ACTisRemovable)
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = CBool(value)
            End Set
        End Property
    End Class

    <Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TreeView))> _
    Public Class TreeViewGallanex
        Inherits System.Windows.Forms.TreeView

        Private _ACTisRemovable As Boolean = True
        Private _tooltip As String = String.Empty

        <Browsable(True)> _
        <Category("Custom")> _
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                ' Invalidate asks for a repaint whenever the tooltip text changes; the class
                ' itself does not read the text back.
                Me.Invalidate()
            End Set
        End Property

        <Category("ACT!")> _
        <DefaultValue(True)> _
        <Browsable(False)> _
        <Description("Can the end-user remove this control from the form.")> _
        <TypeConverterAttribute(GetType(DesignerTypeConverter))> _
        Public Property ACTisRemovable() As String
            Get
                Return CStr(_ACTisRemovable)
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = CBool(value)
            End Set
        End Property
    End Class


    <Drawing.ToolboxBitmap(GetType(System.Windows.Forms.WebBrowser))> _
    Public Class WebBrowserGallanex
        Inherits System.Windows.Forms.Panel

        Private _ACTField As String = String.Empty
        Private _ACTBindable As Boolean = True
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty

        <Description("Can the end-user remove this control from the form."), Category("ACT!"), _
         DefaultValue(True), TypeConverterAttribute(GetType(DesignerTypeConverter)), _
         Browsable(False)> _
        Public Property ACTisRemovable() As String
            Get
                ' CType to String here gives the same "True" or "False" text as CStr does in the
                ' other classes.
                Return CType(_ACTisRemovable, String)
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = CType(value, Boolean)
            End Set
        End Property

        <Description("Set the ACT! field "), Category("ACT!"), _
         TypeConverterAttribute(GetType(ACTCustomTableFieldList)), Browsable(True)> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        <Description("The users and/or teams which have privileges to this feild"), _
         Category("ACT!"), _
         Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), _
         Browsable(True)> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        <Browsable(False), Description("Is this Bindable ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                ' Always names "Text" as the property to bind, whatever ACTField holds.
                Return "Text"
            End Get
        End Property

        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                ' Disabling copies the parent's back colour so the panel blends in, and enabling
                ' restores white; the flag does not change the panel's Enabled property.
                If Not value Then
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Drawing.Color.White
                End If
                Me.Invalidate()
            End Set
        End Property

        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                ' Only the flag is stored and a repaint is requested; the panel's Visible property
                ' is left unchanged.
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property

        <Browsable(True), Category("Custom")> _
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

        Public Sub New()
            Dim browser As New System.Windows.Forms.WebBrowser
            Me.Controls.Add(browser)
            ' Fill docking makes the browser follow the panel's size, so resizing the panel in a
            ' form resizes the browser with it.
            browser.Dock = DockStyle.Fill
        End Sub

        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try
        End Sub
    End Class



    Friend Class xxxGetDLLFilenName
        Inherits FileNameEditor

        Protected Overrides Sub InitializeDialog(ByVal openFileDialog As System.Windows.Forms.OpenFileDialog)

            ' The base call runs first, so the filter, title and folder set below replace whatever
            ' the base editor set on the dialog.
            MyBase.InitializeDialog(openFileDialog)
            openFileDialog.Filter = "DLL Files(*.DLL)|*.DLL"
            openFileDialog.Title = "Select a DLL file"
            ' Application.StartupPath has no trailing separator, so "\Plugins\" is appended to
            ' reach the Plugins subfolder of the running program's folder.
            Dim strPA As String = Windows.Forms.Application.StartupPath + "\Plugins\"
            openFileDialog.InitialDirectory = strPA
        End Sub

    End Class

    Friend Class GetDLLFilenName
        Inherits FileNameEditor

        Public Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Shows its own dialog and returns the chosen file as a string rather than a list of
        ''' values.
        ''' </summary>
        Public Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As String
            Try
                Dim strPA As String = Windows.Forms.Application.StartupPath + "\Plugins\"
                ' The Using block disposes the dialog on every path out, including the Return
                ' statements inside it.
                Using oFile As New OpenFileDialog
                oFile.Filter = "DLL Files(*.DLL)|*.DLL"
                oFile.Title = "Gallanex.UI.Impact.v11"
                oFile.InitialDirectory = strPA
                If oFile.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                    ' Both paths are upper-cased so the prefix test ignores case; with startup
                    ' path C:\App, choosing C:\App\Plugins\X.dll returns "X.dll", while choosing
                    ' D:\Lib\Y.dll returns the full path.
                    If oFile.FileName.ToUpper.StartsWith(strPA.ToUpper) Then
                        ' SafeFileName is the name without any folder, so a DLL in a subfolder of
                        ' Plugins also comes back as its bare name.
                        Return oFile.SafeFileName.ToString
                    Else
                        Return oFile.FileName.ToString
                    End If
                Else
                    Return String.Empty
                End If
                End Using

            Catch ex As Exception : LogError.Write(ex, "ACTCustomTableFieldList:GetStandardValues")
            End Try
            ' Reached only after an exception has been logged, so a failure gives the same empty
            ' string as a cancelled dialog.
            Return String.Empty
        End Function


    End Class

End Namespace
