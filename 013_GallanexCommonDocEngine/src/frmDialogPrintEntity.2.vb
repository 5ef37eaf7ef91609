' Lets callers pass an entity manager and a data row into the print dialog, then read back the
' user's choices. Each read-only getter takes its value straight from a control's current state
' rather than from a stored copy.
Partial Public Class frmDialogPrintEntity
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' The getter returns only what the caller last assigned, and Nothing until then.
    ''' </summary>
    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex))
            _EntityManager = value
        End Set
    End Property


    Public Property EntityDataRow() As System.Data.DataRow
        Get
            Return _EntityDataRow
        End Get
        Set(ByVal value As System.Data.DataRow)
            _EntityDataRow = value
        End Set
    End Property

    ''' <summary>
    ''' True while chkUseSettingForAllRows is ticked.
    ''' </summary>
    Public ReadOnly Property UseSettingForAllRows() As Boolean
        Get
            Return chkUseSettingForAllRows.Checked
        End Get
    End Property

    ''' <summary>
    ''' Needs an item selected in cboDocumentAction; with none, SelectedItem is Nothing and ToString
    ''' throws NullReferenceException.
    ''' </summary>
    Public ReadOnly Property xxxActionAfter() As String
        Get
            Return cboDocumentAction.SelectedItem.ToString
        End Get
    End Property
    Public ReadOnly Property NeedToAttach() As String
        Get
            ' Returns the CheckState enum converted to a string, so callers get its numeric value,
            ' for example "1" for Checked, "0" for Unchecked and "2" for Indeterminate, not a
            ' name. The value comes from chkAttach.
            Return chkAttach.CheckState
        End Get
    End Property
    ''' <summary>
    ''' Same precondition as xxxActionAfter, but reads cboDocumentType.
    ''' </summary>
    Public ReadOnly Property xxxActionBefore() As String
        Get
            Return cboDocumentType.SelectedItem.ToString
        End Get
    End Property

    ''' <summary>
    ''' Returns ListBoxContacts' own collection, so it reflects the boxes ticked when it is
    ''' enumerated.
    ''' </summary>
    Public ReadOnly Property CheckedItems() As CheckedListBox.CheckedItemCollection
        Get
            Return ListBoxContacts.CheckedItems
        End Get
    End Property

End Class
