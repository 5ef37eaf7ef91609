' Tab controls built on the standard WinForms TabControl and on the DevExpress XtraTabControl,
' plus themed page types, with a design-time wizard that rebuilds the page list. RunWizard works
' only in design mode: it sets RunDesignerWizard and calls LoadPreferences, which drops the two
' default pages, shows a modal wizard and, on OK, copies the wizard's layout settings back. It
' then matches pages by Name: existing pages are updated and moved, missing ones are created and
' appended, and pages the wizard lacks are removed. ImpactBorderStyle picks a DevExpress
' PaintStyleName, and the small subclasses fix a style in their constructors. Errors in the wizard
' path are logged through LogError.Write and swallowed.
Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Act.Shared.ComponentModel

Namespace CustomControls
    ''' <summary>
    ''' Sets the same Classic style as TabControlGallanexClassic and adds nothing else to the themed
    ''' control.
    ''' </summary>
    <Drawing.ToolboxBitmap(GetType(TabControl))> Public Class TabControlEx
        Inherits CustomControls.TabControlGallanexThemed

        Public Sub New()
            ' This runs after the base constructor, so the setter replaces the Colorfull default
            ' and maps Classic to the "Skin" paint style.
            ImpactBorderStyle = CustomControls.ImpactBorderStyle.Classic
        End Sub
    End Class

    <Drawing.ToolboxBitmap(GetType(TabControl))> Public Class TabControlGallanexClassic
        Inherits CustomControls.TabControlGallanexThemed

        Public Sub New()
            ' Goes through the ImpactBorderStyle setter, so PaintStyleName becomes "Skin" and the
            ' control repaints.
            ImpactBorderStyle = CustomControls.ImpactBorderStyle.Classic
        End Sub
    End Class

    <Drawing.ToolboxBitmap(GetType(TabControl))> Public Class TabControlGallanexRounded
        Inherits CustomControls.TabControlGallanexThemed

        Public Sub New()
            ' Rounded maps to the "PropertyView" paint style in the base setter.
            ImpactBorderStyle = CustomControls.ImpactBorderStyle.Rounded
        End Sub
    End Class

    ''' <summary>
    ''' Variant on the standard WinForms TabControl; its wizard also receives a pick list, and it
    ''' can hide its header strip at run time.
    ''' </summary>
    <Drawing.ToolboxBitmap(GetType(TabControl))> Public Class TabControlGallanex
        Inherits System.Windows.Forms.TabControl

        Private _impactBorderStyle As ImpactBorderStyle = ImpactBorderStyle.Colorfull
        ''' <summary>
        ''' True by default, so the first LoadPreferences call opens the wizard; LoadPreferences
        ''' sets it back to False after any wizard run, whether OK or cancelled.
        ''' </summary>
        Private _RunDesignerWizard As Boolean = True
        ''' <summary>
        ''' Handed to the wizard as its third constructor argument; Nothing unless a caller sets
        ''' FieldPickList first.
        ''' </summary>
        Private _pickList As Act.Framework.PickLists.PickList = Nothing
        Private _ShowTabsHeader As Boolean = True
        ''' <summary>
        ''' Guards the saved header size, so hiding twice in a row does not overwrite the real
        ''' ItemSize with the collapsed 0 by 1 size.
        ''' </summary>
        Private _TabsHidden As Boolean = False
        Private _SavedItemSize As System.Drawing.Size = System.Drawing.Size.Empty
        Private _SavedSizeMode As System.Windows.Forms.TabSizeMode = System.Windows.Forms.TabSizeMode.Normal
        Property FieldPickList As Act.Framework.PickLists.PickList
            Get
                Return _pickList
            End Get
            Set(value As Act.Framework.PickLists.PickList)
                _pickList = value
            End Set
        End Property
        Property RunDesignerWizard As Boolean
            Get
                Return _RunDesignerWizard
            End Get

            Set(value As Boolean)
                _RunDesignerWizard = value
            End Set
        End Property
        ''' <summary>
        ''' Does nothing at run time. In design mode it forces the flag back to True, so
        ''' LoadPreferences opens the wizard again even after an earlier run cleared it.
        ''' </summary>
        Public Sub RunWizard()
            Try
                'were are looking to invoke the tab designer wizard, propertychanged to true calls the function
                If MyBase.DesignMode Then
                    RunDesignerWizard = True
                    LoadPreferences()
                End If
            Catch ex As Exception
                LogError.Write(ex, "RunWizard")
            End Try
        End Sub

        ''' <summary>
        ''' Returns True whenever it finishes without an exception, including when the flag is False
        ''' and nothing happens, or the dialog is cancelled; False only after a logged exception.
        ''' </summary>
        Friend Function LoadPreferences() As Boolean
            Try
                If RunDesignerWizard Then
                    ' if there is any tabpages on the control - clear them
                    If Me.TabPages.Count = 2 Then
                        If Me.TabPages(0).Text.StartsWith("XtraTabPage") And Me.TabPages(1).Text.StartsWith("XtraTabPage") Then
                            Me.TabPages.Clear()
                        End If
                    End If

                    'we removed if the control had no tabpages - as this will screw its relocation in the control. Designer position changes
                    'Therefor only set the TabPages of the control after the tab page designer wizard has ran!

                    ' start the wizard

                    Dim tb As New wzdTabControlV11(Me,
                                                     Me.ToString.Substring(0, Me.ToString.IndexOf("[")),
                                                     FieldPickList)
                    ' The wizard's second argument is the control's ToString text up to its first
                    ' "["; if ToString has no "[", Substring gets -1 and throws, which the Catch
                    ' logs. Only OK applies changes; a cancel leaves the pages untouched.
                    If tb.ShowDialog(Me) = DialogResult.OK Then
                        RunDesignerWizard = False
                        'lets just bung the preferences back into themes

                        Me.Appearance = tb.TabControl1.Appearance
                        ' The wizard's GetHideheaders value is assigned straight to ShowTabHeader;
                        ' in design mode that setter only stores it and leaves the headers
                        ' visible.
                        Me.ShowTabHeader = tb.GetHideheaders
                        Me.Multiline = tb.TabControl1.Multiline
                        Me.Dock = tb.TabControl1.Dock
                        Me.Alignment = tb.TabControl1.Alignment


                        'run through all the pages in the control and if it doesnt match one in the
                        'wizard then create one and insert it in the right place. If it does then just move it.
                        Dim c As Integer = 0
                        ' c counts only matched pages, so matched pages take the first slots in
                        ' wizard order and new pages are appended. Example: wizard A, B, C and
                        ' control C, X gives C, X, A, B after this loop, then C, A, B once X is
                        ' removed.
                        For Each tapage As TabPage In tb.TabControl1.TabPages
                            Dim currentTp As TabPage = Nothing
                            ' Pages are matched by Name and the first match wins, so with two
                            ' pages of the same name only the first is updated and moved.
                            For Each tp In Me.TabPages
                                If tp.Name = tapage.Name Then
                                    currentTp = tp
                                    Exit For
                                End If
                            Next

                            If currentTp IsNot Nothing Then
                                currentTp.Text = tapage.Text
                                currentTp.Name = tapage.Name
                                currentTp.BackColor = tapage.BackColor

                                ' Moves the page to index c; earlier matched pages already hold
                                ' slots 0 to c-1.
                                PositionTabPage(c, currentTp)
                                c += 1
                            Else
                                Dim t As New TabPage
                                t.Text = tapage.Text
                                t.Name = tapage.Name
                                t.BackColor = tapage.BackColor
                                Me.TabPages.Add(t)
                            End If
                        Next


                        'remove any pages in the designer thats not in the wizard
                        Dim arl As New ArrayList

                        ' Pages to remove are gathered here and removed after the loop, because
                        ' removing from TabPages while enumerating it would break the enumerator.
                        ' p is typed Object, so backcolor and Name are late bound.
                        For Each p As Object In Me.TabPages
                            ' Applies to every page, including ones about to be removed, so no
                            ' kept page stays transparent.
                            If p.backcolor = Color.Transparent Then p.backcolor = Color.White
                            Dim finded As Boolean = False
                            For Each tp As TabPage In tb.TabControl1.TabPages
                                If tp.Name = p.Name Then
                                    finded = True
                                    Exit For
                                End If
                            Next
                            If Not finded Then
                                arl.Add(p)
                            End If
                        Next

                        ' remove unwanted tab pages
                        For i As Integer = 0 To arl.Count - 1
                            ' arl holds only pages whose names the wizard lacks, so matched and
                            ' newly added pages survive.
                            Me.TabPages.Remove(arl(i))
                        Next

                    End If
                    ' Cleared even when the dialog is cancelled, so later calls return True
                    ' without opening the wizard until RunWizard sets the flag again.
                    RunDesignerWizard = False

                End If         'run designer wizard ends here
                Return True
            Catch ex As Exception
                LogError.Write(ex, "LoadPreferences")
            End Try
            Return False
        End Function


        ''' <summary>
        ''' Removing first shifts the later pages down, so the index counts positions in the
        ''' collection without this page. Any exception is ignored silently, with nothing logged.
        ''' </summary>
        Private Sub PositionTabPage(posttion As Integer, tabpage As TabPage)
            Try
                Me.TabPages.Remove(tabpage)
                Me.TabPages.Insert(posttion, tabpage)
            Catch ex As Exception      'insert the page to pos requested
            End Try
        End Sub

        <System.ComponentModel.Browsable(True),
         System.ComponentModel.Category("Custom")>
        Public Property ShowTabHeader() As Boolean
            Get
                Return _ShowTabsHeader
            End Get
            Set(ByVal value As Boolean)
                _ShowTabsHeader = value
                ' In design mode only the value is stored, so the headers stay visible for editing
                ' in the designer.
                If Not Me.DesignMode Then
                    If value = False Then
                        ' Only the first hide saves the real size. Example: ItemSize 58x18 with
                        ' Normal is saved, then 0x1 with Fixed collapses the strip; a second hide
                        ' keeps 58x18, and showing restores 58x18 with Normal.
                        If Not _TabsHidden Then
                            _SavedItemSize = Me.ItemSize
                            _SavedSizeMode = Me.SizeMode
                            _TabsHidden = True
                        End If
                        Me.ItemSize = New Size(0, 1)
                        Me.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
                    Else
                        If _TabsHidden Then
                            Me.ItemSize = _SavedItemSize
                            Me.SizeMode = _SavedSizeMode
                            _TabsHidden = False
                        End If
                        ' The Region is reset each time headers are shown, even if they were never
                        ' hidden.
                        Me.Region = Nothing
                    End If

                    Me.Invalidate()
                End If
            End Set
        End Property

        <System.ComponentModel.Browsable(True),
         System.ComponentModel.Category("Custom")>
        Public Property ShowTabs() As Boolean
            Get
                ' Alias of ShowTabHeader, so both names read and write the same flag and run the
                ' same hide and show logic.
                Return Me.ShowTabHeader     'did this make more sense for control behaviour?
            End Get
            Set(ByVal value As Boolean)
                Me.ShowTabHeader = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' DevExpress-based variant; the wizard path works with TabPageGallanexThemed pages, copies
    ''' their images and registers new pages with the control's container.
    ''' </summary>
    <Drawing.ToolboxBitmap(GetType(TabControl))> Public Class TabControlGallanexThemed
        Inherits DevExpress.XtraTab.XtraTabControl

        ''' <summary>
        ''' The field initializer bypasses the setter, so this default does not set PaintStyleName;
        ''' only an assignment to the property maps a style.
        ''' </summary>
        Private _impactBorderStyle As ImpactBorderStyle = ImpactBorderStyle.Colorfull
        Private _RunDesignerWizard As Boolean = True
        ''' <summary>
        ''' Default font for the Fonts property; it is pushed to pages only when Fonts is assigned,
        ''' not at construction.
        ''' </summary>
        Private _fonts As New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

        <ComponentModel.Category("Appearance")>
        Public Property ImpactBorderStyle As ImpactBorderStyle
            Get
                Return _impactBorderStyle
            End Get
            Set(value As ImpactBorderStyle)
                _impactBorderStyle = value
                ' Underline, Colorfull and NoBorder all share "WindowsXP", so they cannot be told
                ' apart by paint style; any value not listed falls back to "Skin".
                Select Case value
                    Case Is = ImpactBorderStyle.Classic : PaintStyleName = "Skin"
                    Case Is = ImpactBorderStyle.Rounded : PaintStyleName = "PropertyView"
                    Case Is = ImpactBorderStyle.Underline : PaintStyleName = "WindowsXP"
                    Case Is = ImpactBorderStyle.Indicator : PaintStyleName = "Standard"
                    Case Is = ImpactBorderStyle.Colorfull : PaintStyleName = "WindowsXP"
                    Case Is = ImpactBorderStyle.NoBorder : PaintStyleName = "WindowsXP"

                    Case Else
                        PaintStyleName = "Skin"

                End Select
                Me.Invalidate()
            End Set
        End Property

        <ComponentModel.Category("Appearance")>
        Public Property Fonts As System.Drawing.Font
            Get
                Return _fonts
            End Get
            Set(value As System.Drawing.Font)
                ' Only pages present now get the new font; pages added later keep their own font.
                _fonts = value

                ' This relies on late binding. Each page must expose a fonts member, as
                ' TabPageGallanexThemed does, or the loop fails at run time.
                For Each tb In Me.TabPages
                    tb.fonts = value
                Next

                Me.Invalidate()
            End Set
        End Property

        Property RunDesignerWizard As Boolean
            Get
                Return _RunDesignerWizard
            End Get

            Set(value As Boolean)
                _RunDesignerWizard = value
            End Set

        End Property
        ''' <summary>
        ''' Same as the WinForms variant: design mode only, forcing the wizard to open again.
        ''' </summary>
        Public Sub RunWizard()
            Try
                'were are looking to invoke the tab designer wizard, propertychanged to true calls the function
                If MyBase.DesignMode Then
                    RunDesignerWizard = True
                    LoadPreferences()
                End If
            Catch ex As Exception
                LogError.Write(ex, "RunWizard")
            End Try
        End Sub
        ''' <summary>
        ''' Transparent background, no borders and no header fill by default. UseDefaultLookAndFeel
        ''' is False so the skin set here is used instead of the application's default look and
        ''' feel.
        ''' </summary>
        Public Sub New()
            Me.BackColor = System.Drawing.Color.Transparent
            Me.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            Me.BorderStylePage = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            Me.HeaderAutoFill = DevExpress.Utils.DefaultBoolean.False

            Me.LookAndFeel.SkinName = "Visual Studio 2013 Light"

            Me.LookAndFeel.UseDefaultLookAndFeel = False
            Me.Name = "TabControl1"
            Me.Size = New System.Drawing.Size(500, 300)

        End Sub

        ''' <summary>
        ''' Same flow as the WinForms LoadPreferences, but with a wizard that takes no pick list,
        ''' header placement settings copied back, page images kept in sync, and new pages
        ''' registered through AddPageGallanex.
        ''' </summary>
        Friend Function LoadPreferences() As Boolean
            Try
                If RunDesignerWizard Then
                    ' if there is any tabpages on the control - clear them
                    If Me.TabPages.Count = 2 Then
                        ' Same default-page test as the WinForms variant, applied to the
                        ' XtraTabControl's page collection.
                        If Me.TabPages(0).Text.StartsWith("XtraTabPage") And Me.TabPages(1).Text.StartsWith("XtraTabPage") Then
                            Me.TabPages.Clear()
                        End If
                    End If

                    'we removed if the control had no tabpages - as this will screw its relocation in the control. Designer position changes
                    'Therefor only set the TabPages of the control after the tab page designer wizard has ran!

                    ' start the wizard

                    Dim tb As New wzdTabControl(Me, Me.ToString.Substring(0, Me.ToString.IndexOf("[")))
                    ' A cancel skips all page changes but still clears the flag below.
                    If tb.ShowDialog(Me) = DialogResult.OK Then
                        RunDesignerWizard = False
                        'lets just bung the preferences back into themes
                        Me.ImpactBorderStyle = tb.TabControl1.ImpactBorderStyle
                        Me.HeaderLocation = tb.TabControl1.HeaderLocation
                        Me.HeaderAutoFill = tb.TabControl1.HeaderAutoFill
                        Me.ShowTabHeader = tb.TabControl1.ShowTabHeader
                        Me.MultiLine = tb.TabControl1.MultiLine
                        Me.Dock = tb.TabControl1.Dock
                        Me.HeaderOrientation = tb.TabControl1.HeaderOrientation

                        'run through all the pages in the control and if it doesnt match one in the
                        'wizard then create one and insert it in the right place. If it does then just move it.
                        Dim c As Integer = 0
                        ' Every page in the wizard control must be a TabPageGallanexThemed. Any
                        ' other type throws an invalid cast, which the Catch logs, and then False
                        ' is returned.
                        For Each tapage As TabPageGallanexThemed In tb.TabControl1.TabPages
                            Dim currentTp As TabPageGallanexThemed = Nothing
                            ' This is late bound. An existing page that is not a
                            ' TabPageGallanexThemed fails when it is assigned to currentTp.
                            For Each tp In Me.TabPages
                                If tp.Name = tapage.Name Then
                                    currentTp = tp
                                    Exit For
                                End If
                            Next

                            If currentTp IsNot Nothing Then
                                currentTp.Text = tapage.Text
                                currentTp.Name = tapage.Name
                                currentTp.BackColor = tapage.BackColor
                                ' TabImage writes ImageOptions.Image too, so the next line sets
                                ' the same image again.
                                currentTp.ImageOptions.Image = tapage.ImageOptions.Image
                                currentTp.TabImage = tapage.ImageOptions.Image
                                Me.PositionTabPage(c, currentTp)
                                c += 1
                            Else
                                Dim t As New TabPageGallanexThemed
                                t.Text = tapage.Text
                                t.Name = tapage.Name
                                t.BackColor = tapage.BackColor
                                t.ImageOptions.Image = tapage.ImageOptions.Image
                                t.TabImage = tapage.ImageOptions.Image
                                ' New pages accept drag and drop and start at 2,24 inside the
                                ' control.
                                t.AllowDrop = True
                                t.Location = New Point(2, 24)

                                ' Also adds the page to Container; if the control has no
                                ' container, Container is Nothing, the call throws, and the Catch
                                ' logs it.
                                Me.AddPageGallanex(t)
                            End If
                        Next


                        'remove any pages in the designer thats not in the wizard
                        Dim arl As New ArrayList

                        ' p has no declared type, so backcolor and Name are resolved at run time
                        ' for each page.
                        For Each p In Me.TabPages
                            If p.backcolor = Color.Transparent Then p.backcolor = Color.White
                            Dim finded As Boolean = False
                            For Each tp As TabPageGallanexThemed In tb.TabControl1.TabPages
                                If tp.Name = p.Name Then
                                    finded = True
                                    Exit For
                                End If
                            Next
                            If Not finded Then
                                arl.Add(p)
                            End If
                        Next

                        ' remove unwanted tab pages
                        For i As Integer = 0 To arl.Count - 1
                            ' Removal happens after the scan, for the same enumeration reason as
                            ' in the WinForms variant.
                            Me.TabPages.Remove(arl(i), True)
                        Next

                    End If
                    RunDesignerWizard = False
                End If         'run designer wizard ends here
                Return True
            Catch ex As Exception
                LogError.Write(ex, "LoadPreferences")
            End Try
            Return False
        End Function


        ''' <summary>
        ''' Same remove-then-insert move as the WinForms version, typed for themed pages; failures
        ''' are ignored.
        ''' </summary>
        Private Sub PositionTabPage(posttion As Integer, tabpage As TabPageGallanexThemed)
            Try
                Me.TabPages.Remove(tabpage)
                Me.TabPages.Insert(posttion, tabpage)
            Catch ex As Exception      'insert the page to pos requested
            End Try
        End Sub

        ''' <summary>
        ''' The collection's parameterless Add creates the page; it is then registered with the
        ''' container and its text copies its generated name.
        ''' </summary>
        Private Function AddPage() As DevExpress.XtraTab.XtraTabPage
            Dim tabpage As DevExpress.XtraTab.XtraTabPage

            tabpage = Me.TabPages.Add
            Me.Container.Add(tabpage)

            tabpage.Text = tabpage.Name
            'Return the new page
            Return tabpage
        End Function

        ''' <summary>
        ''' Adds the page to TabPages and to Container, so the page becomes a component of the
        ''' control's container as well as a visible tab.
        ''' </summary>
        Private Function AddPageGallanex(component As TabPageGallanexThemed) As TabPageGallanexThemed
            'Add the tabpage to teh Tabcontrol
            ' And add the page to the site.
            Me.TabPages.Add(component)
            Me.Container.Add(component)

            'Return the new page
            Return component
        End Function
        ''' <summary>
        ''' Same as AddPageGallanex, for any XtraTabPage.
        ''' </summary>
        Private Function AddPage(component As DevExpress.XtraTab.XtraTabPage) As DevExpress.XtraTab.XtraTabPage
            'Add the tabpage to teh Tabcontrol
            ' And add the page to the site.
            Me.TabPages.Add(component)
            Me.Container.Add(component)

            'Return the new page
            Return component
        End Function

        ''' <summary>
        ''' When a tab page is added as a child control rather than through TabPages, it is put into
        ''' TabPages too; the Contains check keeps a listed page from being added a second time.
        ''' </summary>
        Private Sub me_ControlAdded(sender As Object, e As ControlEventArgs) Handles Me.ControlAdded
            If TypeOf e.Control Is DevExpress.XtraTab.XtraTabPage Then
                If Not Me.TabPages.Contains(e.Control) Then
                    Me.TabPages.Add(e.Control)
                End If
            End If
        End Sub


    End Class

    ''' <summary>
    ''' The parameterless Add on this collection creates TabPageGallanexThemed pages instead of plain
    ''' XtraTabPage pages.
    ''' </summary>
    Public Class MyTabPageCollection
        Inherits DevExpress.XtraTab.XtraTabPageCollection
        ''' <summary>
        ''' Passes the owning control to the base collection, which ties created pages to that
        ''' control.
        ''' </summary>
        Public Sub New(tabControl As DevExpress.XtraTab.XtraTabControl)
            MyBase.New(tabControl)
        End Sub

        ''' <summary>
        ''' The page's constructor already sets the white backgrounds, so nothing else is set here.
        ''' </summary>
        Protected Overrides Function CreatePage() As DevExpress.XtraTab.XtraTabPage
            Dim page As New TabPageGallanexThemed()
            'Optional: set properties for the created page here
            Return page
        End Function
    End Class
    ''' <summary>
    ''' Adds nothing to the WinForms TabPage.
    ''' </summary>
    Public Class TabPageGallanex
        Inherits TabPage


    End Class

    ''' <summary>
    ''' XtraTabPage with a white background, an image property and a font wrapper used by
    ''' TabControlGallanexThemed.
    ''' </summary>
    <Drawing.ToolboxBitmap(GetType(TabPage))>
    Public Class TabPageGallanexThemed
        Inherits DevExpress.XtraTab.XtraTabPage

        Private _image As Image
        ''' <summary>
        ''' Has no storage of its own: it reads and writes ImageOptions.Image, so both names always
        ''' refer to the same image.
        ''' </summary>
        Public Property TabImage As Image
            Get
                Return Me.ImageOptions.Image
            End Get
            Set(value As Image)
                Me.ImageOptions.Image = value
            End Set
        End Property
        ''' <summary>
        ''' Wraps Font and repaints; TabControlGallanexThemed.Fonts sets this member by late binding
        ''' on each page.
        ''' </summary>
        <ComponentModel.Category("Appearance")>
        Public Property fonts As System.Drawing.Font
            Get
                Return Me.Font
            End Get
            Set(value As System.Drawing.Font)
                Me.Font = value
                Me.Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' Sets both the page and its PageClient appearance to white, so the page client area
        ''' matches the page.
        ''' </summary>
        Public Sub New()
            Me.BackColor = Color.White
            Me.Appearance.PageClient.BackColor = Color.White
        End Sub
    End Class

    ''' <summary>
    ''' Inherits the WinForms TabControlGallanex unchanged.
    ''' </summary>
    <Drawing.ToolboxBitmap(GetType(TabControl))> Public Class TabControlPagerGallanex
        Inherits CustomControls.TabControlGallanex


    End Class

    ''' <summary>
    ''' DevExpress tab control that builds its page collection with MyTabPageCollection and uses the
    ''' same style-to-paint mapping as TabControlGallanexThemed.
    ''' </summary>
    <Drawing.ToolboxBitmap(GetType(TabControl))> Public Class TabControlGallanexOLD
        Inherits DevExpress.XtraTab.XtraTabControl


        Private _impactBorderStyle As System.Windows.Forms.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle

        ''' <summary>
        ''' Same mapping as TabControlGallanexThemed: Underline, Colorfull and NoBorder share
        ''' "WindowsXP", and unknown values get "Skin".
        ''' </summary>
        <ComponentModel.Category("Appearance")>
        Public Overloads Property ImpactBorderStyle As ImpactBorderStyle
            Get
                Return _impactBorderStyle
            End Get
            Set(value As ImpactBorderStyle)
                _impactBorderStyle = value
                Select Case value
                    Case Is = ImpactBorderStyle.Classic : PaintStyleName = "Skin"
                    Case Is = ImpactBorderStyle.Rounded : PaintStyleName = "PropertyView"
                    Case Is = ImpactBorderStyle.Underline : PaintStyleName = "WindowsXP"
                    Case Is = ImpactBorderStyle.Indicator : PaintStyleName = "Standard"
                    Case Is = ImpactBorderStyle.Colorfull : PaintStyleName = "WindowsXP"
                    Case Is = ImpactBorderStyle.NoBorder : PaintStyleName = "WindowsXP"

                    Case Else
                        PaintStyleName = "Skin"

                End Select
                Me.Invalidate()
            End Set
        End Property

        Private _RunDesignerWizard As Boolean = True
        Property RunDesignerWizard As Boolean
            Get
                Return _RunDesignerWizard
            End Get

            Set(value As Boolean)
                _RunDesignerWizard = value
            End Set

        End Property
        ''' <summary>
        ''' This control swaps in MyTabPageCollection so pages created through the collection are
        ''' TabPageGallanexThemed.
        ''' </summary>
        Protected Overrides Function CreateTabCollection() As DevExpress.XtraTab.XtraTabPageCollection
            Return New MyTabPageCollection(Me)
        End Function


        ''' <summary>
        ''' Like the themed constructor, but headers fill the strip (HeaderAutoFill True) and
        ''' BackColor is left unchanged.
        ''' </summary>
        Public Sub New()
            Me.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            Me.BorderStylePage = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            Me.HeaderAutoFill = DevExpress.Utils.DefaultBoolean.True

            LookAndFeel.SkinName = "Visual Studio 2013 Light"

            Me.LookAndFeel.UseDefaultLookAndFeel = False
            Me.Name = "TabControl1"
            Me.Size = New System.Drawing.Size(500, 300)

        End Sub

        ''' <summary>
        ''' Sets the flag, calls LoadPreferences, then sets the flag back to False in every case,
        ''' all only in design mode.
        ''' </summary>
        Public Sub RunWizard()
            Try
                'were are looking to invoke the tab designer wizard, propertychanged to true calls the function
                If MyBase.DesignMode Then
                    RunDesignerWizard = True

                    LoadPreferences()


                    RunDesignerWizard = False
                End If
            Catch ex As Exception
                LogError.Write(ex, "RunWizard")
            End Try
        End Sub


        Friend Function LoadPreferences() As Boolean

        End Function

        ''' <summary>
        ''' Draws the tab text 3 pixels from the left edge, centred vertically. Example: bounds top
        ''' 10, height 20 and text height 13 give y = 10 + (20 - 13) / 2 = 13.5.
        ''' </summary>
        Private Sub TabControl1_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs)
            Dim g = e.Graphics, s = TabPages(e.Index).Text
            Dim sizes = g.MeasureString(s, Font)
            Dim x = e.Bounds.Left + 3
            Dim y = e.Bounds.Top + (e.Bounds.Height - sizes.Height) / 2
            g.DrawString(s, Font, Brushes.Black, x, y)
        End Sub

        ''' <summary>
        ''' Runs for every added control, not only tab pages: tab pages are added to TabPages if
        ''' missing, then any control without a site borrows the site of the first page.
        ''' </summary>
        Private Sub me_ControlAdded(sender As Object, e As ControlEventArgs) Handles Me.ControlAdded

            If TypeOf e.Control Is DevExpress.XtraTab.XtraTabPage Then
                If Me.TabPages.Contains(e.Control) Then
                Else
                    Me.TabPages.Add(e.Control)
                End If
            End If

            If e.Control.Site Is Nothing Then
                e.Control.Site = Me.TabPages(0).Site
            End If

        End Sub

    End Class

    ''' <summary>
    ''' Standard WinForms TabControl with two extra designer properties.
    ''' </summary>
    <Drawing.ToolboxBitmap(GetType(TabControl))> Public Class TabControlWindowsGallanex
        Inherits System.Windows.Forms.TabControl


        Private _ACTisRemovable As Boolean = True
        Private _tooltip As String = String.Empty

        ''' <summary>
        ''' Stores the text and repaints; the value is not used anywhere else in this class.
        ''' </summary>
        <System.ComponentModel.Browsable(True),
            System.ComponentModel.Category("Custom")>
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' Shown in the property grid under its own category and edited with myFormPropertyEditor;
        ''' its description says it names the users or teams allowed to access the tab.
        ''' </summary>
        <ComponentModel.Category("ACT!"),
         ComponentModel.Browsable(True),
         ComponentModel.Description("The users and/or teams which have privileges access this tab"),
         ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
        Public Property ACTSecurity As String = String.Empty

        Public Sub New()
            If MyBase.DesignMode Then
            End If

        End Sub


    End Class


End Namespace
