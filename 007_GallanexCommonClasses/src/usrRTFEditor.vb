Imports System.ComponentModel
Imports System.Drawing.Printing

Partial Public Class usrRTFEditor
    Inherits System.Windows.Forms.UserControl

#Region "Events"

    ''' <summary>
    ''' Raised when the IsDirty property changes.
    ''' </summary>
    Public Event IsDirtyChanged As EventHandler

#End Region

#Region "Private Fields"

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string members can be called on it before
    ''' any path has been set.
    ''' </summary>
    Private _InsertDocumentPath As String = String.Empty

    ''' <summary>
    ''' Has no initializer, so it is zero until code assigns it.
    ''' </summary>
    Private m_nFirstCharOnPage As Integer

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Creates a new instance.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Reset the font of the root Rich textbox control
        ' so it match the dialog's font
        AddHandler Me.jcbFormatting.FontChanged, AddressOf jcbFormatting_FontChanged
        ' Both handlers are attached only after InitializeComponent has run. Before that call
        ' jcbFormatting is still Nothing, and AddHandler on it would throw. Attaching afterwards
        ' also means that font values set by the designer code do not reach these handlers. Only
        ' changes made after construction do.
        AddHandler Me.FontChanged, AddressOf usrRTFEditor_FontChanged

    End Sub

#End Region

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' This is True only for an explicit Dispose call, not for finalization. Other managed
        ' objects are touched only in this branch, because during finalization they may already
        ' have been collected.
        If disposing Then
            ' The handler is detached before the components and child controls are disposed.
            ' Selection changes raised while the text box is torn down then no longer reach
            ' RichTextBox1_SelectionChanged.
            RemoveHandler RichTextBox1.SelectionChanged, AddressOf RichTextBox1_SelectionChanged
            ' components stays Nothing when the designer created no components that need disposal.
            ' Without this check, Dispose would throw.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs whether disposing is True or False. That lets the UserControl release
        ' its window handle and dispose its child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The Friend WithEvents fields below are assigned in InitializeComponent and are Nothing until
    ''' it has run. Because they are declared WithEvents, assigning a new object to one of them
    ''' moves any Handles clauses to that new object.
    ''' </summary>
    Friend WithEvents PanelRTF As System.Windows.Forms.Panel
    Friend WithEvents smallImageList As System.Windows.Forms.ImageList
    ''' <summary>
    ''' The commands below are declared with the Janus UICommand type. Several names appear more
    ''' than once with different number suffixes, for example Cut1, Cut2, Cut3 and Cut4. Check every
    ''' same-named entry before changing one of them.
    ''' </summary>
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents Undo1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Redo1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Cut1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator21 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Copy4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFindInsert As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFindInsert1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Spell1 As Janus.Windows.UI.CommandBars.UICommand

End Class
