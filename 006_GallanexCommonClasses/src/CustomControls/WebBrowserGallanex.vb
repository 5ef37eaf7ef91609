' A Panel that hosts a WebBrowser filling its whole area, with designer-visible string properties
' for a field name and a security setting, plus hidden flags for binding, enabling and visibility.
' Only isEnabled has a visible effect: it switches the panel's back color between white and its
' parent's color. Two FileNameEditor subclasses let the designer pick DLL files starting in a
' Plugins folder under the application's startup path. GetStandardValues shows its own dialog and
' returns a bare file name for picks inside that folder, the full path for picks elsewhere, and an
' empty string on cancel or error.
Imports System.ComponentModel
Imports System.Drawing.Design

Namespace CustomControls
    <ToolboxBitmap(GetType(WebBrowser))>
    Public Class WebBrowserGallanex
        Inherits Windows.Forms.Panel

        Private _ACTField As String = String.Empty

        <Category("ACT!"), Browsable(True), Description("Set the ACT! field "), TypeConverter(GetType(ACTCustomTableFieldList))>
        Public Property ACTField() As String
            Get
                Return Me._ACTField
            End Get
            Set(ByVal value As String)
                Me._ACTField = value
            End Set
        End Property

        Private _ACTBindable As Boolean = True

        <Browsable(False), Description("Is this Bindable ")>
        Public Property ACTBindable() As Boolean
            Get
                Return Me._ACTBindable
            End Get
            Set(ByVal value As Boolean)
                Me._ACTBindable = value
            End Set
        End Property

        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName As Object
            Get
                ' Returns the fixed name "Text" as an Object, whatever the control's state.
                Return "Text"
            End Get
        End Property

#Region " Enabling / Disabling"
        Private _isEnabled As Boolean = True

        <Browsable(False)>
        Public Property isEnabled() As Boolean
            Get
                Return Me._isEnabled
            End Get
            Set(ByVal value As Boolean)
                Me._isEnabled = value
                ' The parent-less case is tested first so that the next branch can read
                ' Parent.BackColor without it being Nothing.
                If value = False AndAlso Me.Parent Is Nothing Then
                    ' Without a parent yet, the color follows the parent once one is set.
                    Me.ResetBackColor()
                ElseIf value = False Then
                    Me.BackColor = Me.Parent.BackColor
                Else
                    ' Enabling always sets white rather than restoring any earlier color.
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()
            End Set
        End Property
#End Region

#Region " Make Invisible"

        Private _isVisible As Boolean = True

        <Browsable(False)>
        Public Property isVisible() As Boolean
            Get
                Return Me._isVisible
            End Get
            Set(ByVal value As Boolean)
                Me._isVisible = value
                ' Only the flag changes and a repaint is requested; the control's own Visible
                ' property is not touched here.
                Me.Invalidate()
            End Set
        End Property
#End Region


#Region " Tooltip"
        Private _tooltip As String = String.Empty
        <Category("Custom"), Browsable(True)>
        Public Property Tooltip As String
            Get
                Return Me._tooltip
            End Get
            Set(ByVal value As String)
                Me._tooltip = value
                Me.Invalidate()
            End Set
        End Property
#End Region

        Public Sub New()
            MyBase.New()

            ' The browser is created and added once per panel; it is not kept in a field, so it is
            ' reachable only through Controls.
            Dim ctrlWebBrowser = New WebBrowser
            Me.Controls.Add(ctrlWebBrowser)
            ' Fill docking makes the browser resize with the panel.
            ctrlWebBrowser.Dock = DockStyle.Fill


        End Sub
        Private _ACTisRemovable As Boolean = True


        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Private _ACTSecurity As String = String.Empty


        ''' <summary>
        ''' The designer opens the named editor to edit this string instead of plain text entry.
        ''' </summary>
        <Category("ACT!"), Browsable(True), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))>
        Public Property ACTSecurity() As String
            Get
                Return Me._ACTSecurity
            End Get
            Set(ByVal Value As String)
                Me._ACTSecurity = Value
            End Set
        End Property

    End Class

    Friend Class xxxGetDLLFilenName
        Inherits System.Windows.Forms.Design.FileNameEditor

        Protected Overrides Sub InitializeDialog(ByVal openFileDialog As System.Windows.Forms.OpenFileDialog)
            MyBase.InitializeDialog(openFileDialog)
            openFileDialog.Filter = "DLL Files(*.DLL)|*.DLL"
            openFileDialog.Title = "Select a DLL file"
            ' The trailing separator is part of the path, so the dialog opens inside the Plugins
            ' folder itself.
            Dim PluginsFolder = Application.StartupPath & "\Plugins\"
            openFileDialog.InitialDirectory = PluginsFolder
        End Sub
    End Class

    Friend Class GetDLLFilenName
        Inherits System.Windows.Forms.Design.FileNameEditor


        Public Overloads Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As String
            Return String.Empty
        End Function

        Public Overloads Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As String
            Try
                Dim PluginsFolder = Application.StartupPath & "\Plugins\"
                ' Using disposes the dialog on every return path inside the block.
                Using x As New OpenFileDialog With {.Filter = "DLL Files(*.DLL)|*.DLL", .Title = "Impact Suite", .InitialDirectory = PluginsFolder}
                If x.ShowDialog = DialogResult.OK Then
                    ' The comparison is case-insensitive through ToUpper; with startup path
                    ' C:\App, picking C:\App\Plugins\a.dll yields "a.dll", while D:\x.dll yields
                    ' the full path. The trailing backslash keeps a sibling such as
                    ' C:\App\PluginsOld from matching.
                    If x.FileName.ToUpper.StartsWith(PluginsFolder.ToUpper) Then
                        Return x.SafeFileName.ToString
                    Else
                        Return x.FileName.ToString
                    End If
                Else
                    Return String.Empty
                End If
                End Using

            Catch ex As Exception
                ' The error is logged and execution falls through to the empty-string return
                ' below.
                Gallanex.Common.Utilities.LogError.Write(ex, "ACTCustomTableFieldList:GetStandardValues")
            End Try
            ' Reached only when an exception was caught, since every path inside the Using block
            ' returns.
            Return String.Empty
        End Function

    End Class

End Namespace
