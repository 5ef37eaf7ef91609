' Tab control that can hide its tab header strip at run time by clipping its window region to the
' page area. ShowTabs stores the choice and, outside the designer, sets or clears the clip;
' OnResize reapplies it because the page area moves when the size changes. Pages added with the
' default padding lose it, and several look-related properties accept values without using them.
' Tooltip, removable flag and access text are stored for the property grid.
Imports System.ComponentModel
Imports Gallanex.Common.Classes.CustomControls
Imports Act.UI
Imports Act.UI.Core
Imports Act.Shared.Collections
Namespace CustomControls
<System.Drawing.ToolboxBitmapAttribute(GetType(System.Windows.Forms.TabControl))> _
Public Class TabControlGallanex
    Inherits System.Windows.Forms.TabControl

    Dim _ACTisRemovable As Boolean = True
    Dim _tooltip As String = String.Empty
    Dim _ACTSecurity As String = String.Empty
    Dim _ShowTabsHeader As Boolean = True
#Region "Properties"
    ''' <summary>
    '''  Gets or sets the tooltip text for the object.
    ''' </summary>
    ''' <returns>A <see cref="String"/> containing the tooltip text.</returns>
    <Category("Custom"), Browsable(True)> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Returns the base TabPages collection itself, shown in the property grid under Custom.
    ''' </summary>
    <Browsable(True), Category("Custom")> _
Public ReadOnly Property TabPagesGallanex() As System.Windows.Forms.TabControl.TabPageCollection
        Get
            Return MyBase.TabPages
        End Get

    End Property

    ''' <summary>
    ''' In the designer only the flag is stored, so the header stays visible while designing.
    ''' </summary>
    <Category("Custom"), Browsable(True)> _
       Public Property ShowTabs() As Boolean
        Get
            Return _ShowTabsHeader
        End Get
        Set(ByVal value As Boolean)
            _ShowTabsHeader = value
            ' The clip is built from DisplayRectangle as it is at this moment, which is why
            ' OnResize sets it again when the size changes.
            If Me.DesignMode = False Then
                If value = False Then


                    ' The display rectangle is in this control's client coordinates, the same space
                    ' Region uses, so the clip keeps the page area and cuts off the header strip.
                    Region = New Region(Me.DisplayRectangle)

                Else
                    ' Clearing the region gives the control back its full rectangular window,
                    ' header included.
                    Region = Nothing
                End If
                Me.Invalidate()

            End If
        End Set
    End Property

    ''' <summary>
    ''' ShowCloseButton and the properties below accept any assignment and discard it; reads give
    ''' fixed values: False, 3, False, False, Nothing and Nothing.
    ''' </summary>
    <Browsable(False), Category("Custom")> _
    Public Property ShowCloseButton() As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property
    <Browsable(False), Category("Custom")> _
  Public Property FirstTabOffset() As Integer
        Get
            Return 3
        End Get
        Set(ByVal value As Integer)

        End Set
    End Property
    <Browsable(False), Category("Custom")> _
 Public Shadows Property UseVisualStyleBackColor() As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property
    <Browsable(False), Category("Custom")> _
    Public Property UseCompatibleTextRendering() As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    <Browsable(False), Category("Custom")> _
 Public Property VisualStyle() As Object
        Get
            Return Nothing
        End Get
        Set(ByVal value As Object)

        End Set
    End Property
    <Browsable(False), Category("Custom")> _
 Public Property OfficeColorScheme() As Object
        Get
            Return Nothing
        End Get
        Set(ByVal value As Object)

        End Set
    End Property
    ''' <summary>
    ''' Read and written as text through implicit Boolean conversion; a string that is neither a
    ''' Boolean nor a number throws InvalidCastException.
    ''' </summary>
    <Browsable(False), Category("ACT!"), TypeConverter(GetType(DesignerTypeConverter)), Description("Can the end-user remove this control from the form."), DefaultValue(True)> _
     Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property
    ''' <summary>
    ''' Edited with myFormPropertyEditor in the property grid and only stored here.
    ''' </summary>
    <Category("ACT!"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor)), Description("The users and/or teams which have privileges access this tab"), Browsable(True)> _
Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity

        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property
#End Region

    Public Sub New()
        ' Lets the control raise drag-and-drop events.
        AllowDrop = True

        If (DesignMode) Then

        End If

    End Sub
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ' Calls the ShowTabs setter so the region is rebuilt from the new DisplayRectangle; with
        ' the header shown nothing is changed.
        If Not _ShowTabsHeader Then ShowTabs = False
    End Sub
    Private Sub me_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        Try

            If TypeOf e.Control Is System.Windows.Forms.TabPage Then

                ' Padding.All is 3 only when every side is 3, as on a new TabPage, so that padding
                ' becomes 0. A page with Padding(3, 0, 3, 0) has All = -1 and keeps its padding.
                If CType(e.Control, System.Windows.Forms.TabPage).Padding.All = 3 Then
                    CType(e.Control, System.Windows.Forms.TabPage).Padding = New Padding(0)
                End If
            End If
        Catch ex As Exception

        End Try


    End Sub
End Class
End Namespace
