' Provides two tab controls, one built on the Janus UITab and one on the Windows Forms TabControl,
' each holding tooltip, removability and security-list properties for the designer. The
' Janus-based control also lets the user reorder tabs by dragging. A mouse press over a page
' starts a drag that carries that page. While the page is dragged over another page, the page
' collection is rebuilt with the dragged page moved into the target's position. GetTabPageByTab
' finds a page by point and FindIndex finds it by reference for that path.
Imports System.ComponentModel
Imports Gallanex.UI.Designer
Imports System.Windows.Forms.Design
Imports System.Windows.Forms
Imports System.Drawing.Design
Imports Janus.Windows.UI


Namespace CustomControls

    <ToolboxBitmap(GetType(System.Windows.Forms.TabControl))> _
    Public Class TabControlGallanex
        Inherits Tab.UITab


        Private _ACTisRemovable As Boolean = True
        Private _tooltip As String = String.Empty
        Private _ACTSecurity As String = String.Empty


        Private _ShowTabsHeader As Boolean = True



        <Browsable(True), Category("Custom")> _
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
        ''' Returns the base TabPages collection itself, so changes made through this property act
        ''' on the control's own pages.
        ''' </summary>
        <Browsable(True), Category("Custom")> _
        Public ReadOnly Property TabPagesGallanex() As Tab.UITabPageCollection
            Get
                Return TabPages
            End Get
        End Property


        ''' <summary>
        ''' This is a String property over a Boolean field: assigned text is converted implicitly,
        ''' and reads return "True" or "False".
        ''' </summary>
        <Category("ACT!")> _
        <Description("Can the end-user remove this control from the form.")> _
        <DefaultValue(True)> _
        <Browsable(False)> _
        <TypeConverter(GetType(DesignerTypeConverter))> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property

        ''' <summary>
        ''' The value is free text picked through the custom property editor, and nothing here
        ''' parses or checks it.
        ''' </summary>
        <Category("ACT!")> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
        <Description("The users and/or teams which have privileges access this tab")> _
        <Browsable(True)> _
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

            ' Without AllowDrop the control gets no OnDragOver calls, so the drag started in
            ' OnMouseDown would have nowhere to land.
            Me.AllowDrop = True

            If Me.DesignMode Then

            End If
        End Sub

        Protected Overrides Sub OnDragOver(ByVal e As DragEventArgs)
            MyBase.OnDragOver(e)

            ' Drag events report screen coordinates, while OnMouseDown passes client coordinates
            ' to GetTabPageByTab, so the point is converted to match.
            Dim pt As Point = New Point(e.X, e.Y)
            pt = PointToClient(pt)

            Dim targetTab As Tab.UITabPage = GetTabPageByTab(pt)

            If Not targetTab Is Nothing Then

                ' Only a dragged UITabPage is handled; for any other data the effect is left
                ' unchanged.
                If e.Data.GetDataPresent(GetType(Tab.UITabPage)) Then
                    e.Effect = DragDropEffects.Move
                    Dim draggedPage As Tab.UITabPage = CType(e.Data.GetData(GetType(Tab.UITabPage)), Tab.UITabPage)
                    Dim initialIndex, targetIndex As Integer
                    initialIndex = FindIndex(draggedPage)
                    targetIndex = FindIndex(targetTab)

                    ' Reordering happens on each DragOver whose indexes differ, not on the drop.
                    ' Example: with pages A, B, C, D, dragging A (index 0) over C (index 2) first
                    ' builds B, C, D. Inserting A at 2 then gives B, C, A, D. A now sits where C
                    ' was, so the next DragOver over A finds equal indexes and does nothing.
                    If initialIndex <> targetIndex Then
                        Dim pagesCol As New ArrayList
                        Dim i As Integer
                        For i = 0 To Me.TabPages.Count - 1
                            If i <> initialIndex Then
                                pagesCol.Add(TabPages(i))
                            End If
                        Next
                        ' If the dragged page is not in this control, initialIndex is -1, no page
                        ' is skipped, and the dragged page is inserted as an extra page.
                        pagesCol.Insert(targetIndex, draggedPage)
                        ' Clearing and re-adding the whole array applies the new order in one
                        ' pass. Selecting the dragged page afterwards keeps it on display.
                        TabPages.Clear()
                        TabPages.AddRange(DirectCast(pagesCol.ToArray((GetType(Tab.UITabPage))), Tab.UITabPage()))
                        SelectedTab = draggedPage
                    End If
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Try
                ' The base handler runs first. A press on a page then starts a drag carrying that
                ' page, and DoDragDrop returns only when that drag ends. Any exception is written
                ' to the trace and swallowed so it does not escape the mouse handler.
                MyBase.OnMouseDown(e)

                Dim pt As Point = New Point(e.X, e.Y)

                Dim obj As Tab.UITabPage = GetTabPageByTab(pt)

                If Not obj Is Nothing Then
                    DoDragDrop(obj, DragDropEffects.All)
                End If

            Catch ex As Exception
                System.Diagnostics.Trace.TraceError(ex.ToString())
            End Try
        End Sub

        ''' <summary>
        ''' Returns the first page, in collection order, whose Bounds contains the point, or Nothing
        ''' when no page does.
        ''' </summary>
        Private Function GetTabPageByTab(ByVal pt As Point) As Tab.UITabPage
            Dim objVal As Tab.UITabPage = Nothing
            Dim page As Tab.UITabPage
            Dim r As Rectangle

            For Each page In TabPages
                r = page.Bounds
                If r.Contains(pt) Then
                    objVal = page
                    Exit For
                End If
            Next

            Return objVal
        End Function

        ''' <summary>
        ''' Pages are compared by reference, so only the same instance matches. The result is -1
        ''' when the page is not in TabPages.
        ''' </summary>
        Private Function FindIndex(ByVal page As Tab.UITabPage) As Integer
            Dim i As Integer
            For i = 0 To Me.TabPages.Count - 1
                If TabPages(i) Is page Then Return i
            Next
            Return -1
        End Function

    End Class

    ''' <summary>
    ''' This is the Windows Forms counterpart with the same three stored properties, and it adds no
    ''' tab dragging of its own.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.TabControl))> _
    Public Class TabControlWindowsGallanex
        Inherits TabControl


        Private _ACTisRemovable As Boolean = True
        Private _tooltip As String = String.Empty
        Private _ACTSecurity As String = String.Empty


        <Browsable(True), Category("Custom")> _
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
        ''' The same String-over-Boolean conversion applies here: assigned text is converted, and
        ''' reads return "True" or "False".
        ''' </summary>
        <Category("ACT!")> _
        <Description("Can the end-user remove this control from the form.")> _
        <DefaultValue(True)> _
        <Browsable(False)> _
        <TypeConverter(GetType(DesignerTypeConverter))> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property

        ''' <summary>
        ''' This is free text chosen through the custom editor and stored without any checking.
        ''' </summary>
        <Category("ACT!")> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
        <Description("The users and/or teams which have privileges access this tab")> _
        <Browsable(True)> _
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

            ' Drops are allowed here as in TabControlGallanex, but this class overrides no drag
            ' handling, so the base TabControl behaviour applies.
            Me.AllowDrop = True

            If Me.DesignMode Then

            End If
        End Sub

    End Class
End Namespace
