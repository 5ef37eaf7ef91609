' Form that lets the user pick a writable field and enter a replacement value for it. One
' constructor fills cboFields from a custom sub-entity manager's field descriptors. The other
' fills it from history field descriptors when history mode is set. Choosing a field stores its
' descriptor in FieldDescriptor and shows at most one editor control suited to the field's type.
' FieldReplaceValue later reads the value back from that same control, so it should only be read
' after a field has been selected.
Option Strict Off
Option Explicit On

#Region "Imports"
Imports System.Windows.Forms

Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.ComponentModel
Imports Act.Framework.Database
Imports Act.Framework.Histories
Imports Act.Framework.MutableEntities
Imports Act.Framework.PickLists

Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
#End Region

Public Class frmReplace

    ''' <summary>
    ''' Source of the custom field descriptors; it is Nothing in history mode, which leaves oEntity
    ''' Nothing in the selection handler.
    ''' </summary>
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private HostFramework As ActFramework
    Private IsHistoryMode As Boolean = False
    Private IsNoteMode As Boolean = False

    ''' <summary>
    ''' Friend, so code in the same assembly can read or replace it without going through
    ''' FieldDescriptor; the selection handler overwrites it on every change.
    ''' </summary>
    Friend _FieldDescriptor As CustomEntityFieldDescriptor

    ''' <summary>
    ''' The manager and framework are assigned before RefreshUI because RefreshUI reads
    ''' _EntityManager; a Nothing manager leaves the field list empty.
    ''' </summary>
    Public Sub New(ByVal HostFramework As ActFramework, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex))

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me._EntityManager = EntityManager
        Me.HostFramework = HostFramework

        Me.RefreshUI()
    End Sub

    ''' <summary>
    ''' Fills the field list only when IsHistoryMode is True; with False the combo stays empty and
    ''' IsNoteMode is just kept in its field.
    ''' </summary>
    Public Sub New(ByVal HostFramework As ActFramework, ByVal IsHistoryMode As Boolean, ByVal IsNoteMode As Boolean)
        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        'Assign values
        Me.IsHistoryMode = IsHistoryMode
        Me.IsNoteMode = IsNoteMode
        Me.HostFramework = HostFramework

        'Check for History mode
        If (Me.IsHistoryMode) Then
            RefreshUIHistory()
        End If

    End Sub

    Private Sub RefreshUIHistory()

        Try

            ' Clearing DataSource is needed because WinForms rejects changes to Items while a data
            ' source is bound.
            Me.cboFields.DataSource = Nothing

            Dim fds() As DBFieldDescriptor = HostFramework.Histories.GetFieldDescriptors()

            ' Each element is cast to HistoryFieldDescriptor; one that is not throws
            ' InvalidCastException, which the outer Catch logs, ending the fill with only the
            ' items added so far.
            For Each fd As HistoryFieldDescriptor In fds

                ' Check if it is a ReadOnly field then skip 
                If (fd.IsReadOnly) Then
                    ' don't add it..
                Else
                    Me.cboFields.Items.Add(fd)
                End If
            Next fd

        Catch ex As Exception
            LogError.Write(ex, "RefreshUI")
        End Try

        ' These lines run after the Try, so they apply even when filling failed; Sorted orders
        ' entries by their display text, so descriptors shown as Zip and City appear as City, Zip.
        Me.cboFields.DisplayMember = "DisplayName"
        Me.cboFields.ValueMember = "Value"
        Me.cboFields.Sorted = True
    End Sub

    Private Sub RefreshUI()

        Try

            Me.cboFields.DataSource = Nothing

            If _EntityManager IsNot Nothing Then
                Dim fds() As CustomEntityFieldDescriptor = Me._EntityManager.GetCustomEntityFieldDescriptors()

                For Each fd As CustomEntityFieldDescriptor In fds


                    ' Check if it is a ReadOnly field then skip 
                    If (fd.IsReadOnly) Then
                        ' don't add it..
                    Else
                        ' These six aliases are never offered for replacement; Continue For jumps
                        ' straight to the next descriptor.
                        Select Case fd.Alias

                            Case "ColorInList", "PositionInList", "ParentEntityID", "ParentEntityName", "ChildEntityName", "ChildEntityID"

                                Continue For

                            Case Else

                                ' The inner Try logs a failed Add and carries on, so one bad
                                ' descriptor does not stop the rest from being listed.
                                Try
                                    Me.cboFields.Items.Add(fd)
                                Catch ex As Exception
                                    LogError.Write(ex, "RefreshUI:Items:Add")
                                End Try

                        End Select
                    End If

                Next fd
            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshUI")
        End Try

        Me.cboFields.DisplayMember = "DisplayName"
        Me.cboFields.ValueMember = "Value"
        Me.cboFields.Sorted = True
    End Sub

    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return Me._FieldDescriptor
        End Get
        Set(value As CustomEntityFieldDescriptor)
            Me._FieldDescriptor = value
        End Set
    End Property

    ''' <summary>
    ''' Requires a selected item: with none, fs is Nothing and reading ACTFieldType throws. Each
    ''' branch reads the control the selection handler showed for that type. Binary and any unlisted
    ''' type fall through to Return False.
    ''' </summary>
    Public ReadOnly Property FieldReplaceValue() As Object
        Get
            Dim fs As CustomEntityFieldDescriptor = DirectCast(Me.cboFields.SelectedItem, CustomEntityFieldDescriptor)

            Select Case fs.ACTFieldType

                Case FieldDataType.String, FieldDataType.ANSIString, FieldDataType.AnsiText, _
                    FieldDataType.Text, FieldDataType.MemoText, FieldDataType.HyperLink, FieldDataType.Percentage

                    ' Repeats the handler's picklist test, so the value comes from the dropdown
                    ' when the field has a picklist and from the text box otherwise.
                    Dim pl As PickList = Me.HostFramework.PickLists.GetPickList(Me.FieldDescriptor)
                    If pl Is Nothing Then
                        Return Me.txtText.Text
                    Else
                        Return Me.cboDropDown.Text
                    End If

                Case FieldDataType.DateUnknown
                    Return Me.dtDate.Value

                Case FieldDataType.Currency
                    ' Parses with the current culture; for example "12.50" gives 12.50D, while
                    ' empty or non-numeric text throws FormatException to the caller.
                    Return Convert.ToDecimal(Me.txtText.Text)

                Case FieldDataType.Float
                    Return Me.NumericEditBox.Value

                Case FieldDataType.TimeSeconds
                    Return Me.dtDate.Value

                Case FieldDataType.TimeMinutes
                    Return Me.dtDate.Value

                Case FieldDataType.Double
                    Return Me.NumericEditBox.Value

                Case FieldDataType.Date, FieldDataType.DateTime
                    Return Me.dtDate.Value

                Case FieldDataType.Int

                    ' If Value is a Double or Decimal, Convert.ToInt32 rounds halves to even, so
                    ' 2.5 becomes 2 and 3.5 becomes 4.
                    Return Convert.ToInt32(Me.NumericEditBox.Value)

                Case FieldDataType.Binary

                Case FieldDataType.Month
                    Return Me.dtDate.Value

                Case FieldDataType.Boolean

                    ' Index 0 means yes; any other index, including -1 when nothing is chosen,
                    ' returns False.
                    If Me.cboYesNo.SelectedIndex = 0 Then
                        Return True
                    Else
                        Return False
                    End If


            End Select

            Return False

        End Get
    End Property

    Private Sub cboFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFields.SelectedIndexChanged
        Try

            ' Hiding every editor first means at most one is visible after the Select, and none
            ' for Binary or an unlisted type.
            Me.txtText.Visible = False
            Me.dtDate.Visible = False
            Me.cboYesNo.Visible = False
            Me.cboDropDown.Visible = False
            Me.NumericEditBox.Visible = False

            ' Stored before the Select because the picklist lookup and the attribute loops below
            ' read FieldDescriptor rather than the combo.
            Me.FieldDescriptor = DirectCast(DirectCast(sender, ComboBox).SelectedItem, CustomEntityFieldDescriptor)

            ' Uses _EntityManager when there is one. Any exception here is logged by the Catch and
            ' the dialog stays open.
            Dim oEntity As CustomEntityDescriptor = Nothing
            If Me._EntityManager IsNot Nothing Then
                oEntity = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me._EntityManager.ManagedEntity.Name)
            End If
            Select Case Me.FieldDescriptor.ACTFieldType

                Case FieldDataType.DateUnknown
                    Me.dtDate.Visible = True

                Case FieldDataType.Currency
                    Me.txtText.Visible = True
                    Me.txtText.Mask = ""

                Case FieldDataType.String, FieldDataType.ANSIString, FieldDataType.AnsiText, _
                    FieldDataType.Text, FieldDataType.MemoText, FieldDataType.HyperLink, FieldDataType.Percentage

                    Dim pl As PickList = Me.HostFramework.PickLists.GetPickList(Me.FieldDescriptor)
                    If pl Is Nothing Then
                        Me.txtText.Visible = True
                        Me.txtText.TextAlign = HorizontalAlignment.Left
                        Me.txtText.Mask = ""

                        ' Called with the text box, the chosen descriptor, the manager and
                        ' oEntity, which is Nothing when there is no manager.
                        Call Gallanex.Common.Classes.CustomControls.SetAttributes.ck(Me.HostFramework, txtText, Me.FieldDescriptor, Me._EntityManager, oEntity)
                    Else
                        Me.cboDropDown.Visible = True
                        ' Cleared so choices from a previously selected field do not remain; each
                        ' picklist item is added as its ToString text.
                        Me.cboDropDown.Items.Clear()

                        Dim values As Object
                        For Each values In pl.Items
                            Me.cboDropDown.Items.Add(values.ToString())
                        Next values
                    End If

                Case FieldDataType.Float

                    Me.NumericEditBox.Visible = True

                    Dim attributeName As String
                    ' The precision attribute is recognised by comparing upper-cased type names,
                    ' and its Right value becomes NumericEditBox.DecimalDigits; without such an
                    ' attribute DecimalDigits keeps whatever it held before.
                    For Each att As Attribute In Me.FieldDescriptor.Attributes
                        attributeName = att.GetType.Name.ToUpper
                        If attributeName = GetType(DecimalPrecisionAttribute).Name.ToUpper Then
                            Me.NumericEditBox.DecimalDigits = CType(att, DecimalPrecisionAttribute).Right
                        End If
                    Next

                    Call Gallanex.Common.Classes.CustomControls.SetAttributes.ck(Me.HostFramework, txtText, Me.FieldDescriptor, Me._EntityManager, oEntity)

                Case FieldDataType.TimeSeconds
                    Me.dtDate.Visible = True

                Case FieldDataType.TimeMinutes
                    Me.dtDate.Visible = True

                Case FieldDataType.Double
                    Me.NumericEditBox.Visible = True

                    Dim attributeName As String
                    For Each att As Attribute In Me.FieldDescriptor.Attributes
                        attributeName = att.GetType.Name.ToUpper
                        If attributeName = GetType(DecimalPrecisionAttribute).Name.ToUpper Then
                            Me.NumericEditBox.DecimalDigits = CType(att, DecimalPrecisionAttribute).Right
                        End If
                    Next

                    Call Gallanex.Common.Classes.CustomControls.SetAttributes.ck(Me.HostFramework, txtText, Me.FieldDescriptor, Me._EntityManager, oEntity)

                Case FieldDataType.Date, FieldDataType.DateTime
                    Me.dtDate.Visible = True

                Case FieldDataType.Int

                    ' Uses the same precision lookup as Float and Double, so an Int field carrying
                    ' a DecimalPrecisionAttribute also gets DecimalDigits set, while
                    ' FieldReplaceValue still converts the value to Int32.
                    Me.NumericEditBox.Visible = True

                    Dim attributeName As String
                    For Each att As Attribute In Me.FieldDescriptor.Attributes
                        attributeName = att.GetType.Name.ToUpper
                        If attributeName = GetType(DecimalPrecisionAttribute).Name.ToUpper Then
                            Me.NumericEditBox.DecimalDigits = CType(att, DecimalPrecisionAttribute).Right
                        End If
                    Next

                    Call Gallanex.Common.Classes.CustomControls.SetAttributes.ck(Me.HostFramework, txtText, Me.FieldDescriptor, Me._EntityManager, oEntity)

                Case FieldDataType.Binary

                Case FieldDataType.Month
                    Me.dtDate.Visible = True

                ' FieldReplaceValue reads the first entry of cboYesNo as True and every other
                ' choice as False.
                Case FieldDataType.Boolean
                    Me.cboYesNo.Visible = True

            End Select

        Catch ex As Exception
            LogError.Write(ex, "cboFields_SelectedIndexChanged")
        End Try
    End Sub
End Class
