' Shows a dialog that lists the date, date-time and time fields of one table and returns the
' user's pick. The constructor fills lsbFieldName from the framework's field descriptors for the
' given table. It also seeds the format box from the saved DefaultDateFormat setting. After
' ShowDialog, the caller reads GetTableName, GetFieldName and GetFormatString.
' DateLabel.LoadPreferences assigns the table before the field name.
Imports Act.Framework.MutableEntities
Imports Act.Framework.Database
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes

Public Class wzdSelectDateField

    Private _TableName As Gallanex.Common.Classes.ACTData.ACTTableName
    Private _FieldType As FieldDataType
    Private _ShowListBoxes As Boolean
    Private _AllowMultiSelect As Boolean
    Event NewFieldSelected(ByVal fieldName As String)

    ''' <summary>
    ''' Returns the selected item's SelectedValue with whitespace trimmed, or an empty string when
    ''' nothing is selected.
    ''' </summary>
    Public ReadOnly Property GetFieldName As String
        Get
            If Not lsbFieldName.SelectedValue Is Nothing Then
                Return lsbFieldName.SelectedValue.ToString.Trim
            Else
                Return String.Empty
            End If

        End Get
    End Property

    ''' <summary>
    ''' Returns the combo text as picked or typed, so it may be a keyword, a pattern or free text.
    ''' GetDate falls back to a short date when the text is not a valid format.
    ''' </summary>
    Public ReadOnly Property GetFormatString As String
        Get
            Try
                'assign the text in the cb to the FormatProperty
                If cboFormatString.Text.ToString <> String.Empty Then
                    Return cboFormatString.Text.ToString
                Else
                    Return String.Empty
                End If
            Catch
                Return String.Empty
            End Try
        End Get
    End Property

    Public ReadOnly Property GetTableName As ACTData.ACTTableName
        Get
            Return _TableName
        End Get
    End Property

    ''' <summary>
    ''' All four arguments are stored, but only TableName shapes the list here. For every table,
    ''' fields of type Date, DateTime or Time qualify and all others are skipped. A table value
    ''' outside the four leaves the list empty. A failure is logged, and the list keeps whatever was
    ''' added before it.
    ''' </summary>
    Public Sub New(ByVal a As Act.UI.ActApplication, ByVal af As Act.Framework.ActFramework, ByVal TableName As ACTData.ACTTableName, ByVal FieldType As FieldDataType, ByVal ShowListBoxes As Boolean, ByVal AllowMultiSelect As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            _TableName = TableName
            _FieldType = FieldType
            _ShowListBoxes = ShowListBoxes
            _AllowMultiSelect = AllowMultiSelect

            ' Pre-fills the format box from the user setting, so the default format shows before
            ' the user chooses one.
            cboFormatString.Text = My.MySettings.Default.DefaultDateFormat

            Me.lsbFieldName.Items.Clear()
            If TableName = ACTTableName.Contact Then
                Dim aD As Act.Framework.Contacts.ContactFieldDescriptorCollection = af.ContactFieldDescriptors
                For Each a2 As Act.Framework.Contacts.ContactFieldDescriptor In aD
                    If a2.ACTFieldType = FieldDataType.Date _
                        Or a2.ACTFieldType = FieldDataType.DateTime _
                        Or a2.ACTFieldType = FieldDataType.Time Then


                        Me.lsbFieldName.Items.Add(a2.Name)


                    End If
                Next

            ElseIf TableName = ACTTableName.Company Then
                For Each a2 As Act.Framework.Companies.CompanyFieldDescriptor In af.CompanyFieldDescriptors
                    Select Case a2.ACTFieldType
                        Case Act.Framework.Database.FieldDataType.Date
                            Me.lsbFieldName.Items.Add(a2.Name)
                        Case Act.Framework.Database.FieldDataType.DateTime
                            Me.lsbFieldName.Items.Add(a2.Name)
                        Case Act.Framework.Database.FieldDataType.Time
                            Me.lsbFieldName.Items.Add(a2.Name)
                        Case Else
                    End Select
                Next

            ElseIf TableName = ACTTableName.Group Then
                For Each a2 As Act.Framework.Groups.GroupFieldDescriptor In af.GroupFieldDescriptors
                    Select Case a2.ACTFieldType
                        Case Act.Framework.Database.FieldDataType.Date
                            Me.lsbFieldName.Items.Add(a2.Name)
                        Case Act.Framework.Database.FieldDataType.DateTime
                            Me.lsbFieldName.Items.Add(a2.Name)
                        Case Act.Framework.Database.FieldDataType.Time
                            Me.lsbFieldName.Items.Add(a2.Name)
                        Case Else
                    End Select
                Next

            ElseIf TableName = ACTTableName.Opportunity Then
                ' Opportunity descriptors are enumerated through All(), while the other three
                ' collections are iterated directly.
                For Each a2 As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In af.OpportunityFieldDescriptors.All()
                    Select Case a2.ACTFieldType
                        Case Act.Framework.Database.FieldDataType.Date
                            Me.lsbFieldName.Items.Add(a2.Name)
                        Case Act.Framework.Database.FieldDataType.DateTime
                            Me.lsbFieldName.Items.Add(a2.Name)
                        Case Act.Framework.Database.FieldDataType.Time
                            Me.lsbFieldName.Items.Add(a2.Name)
                        Case Else
                    End Select
                Next
            End If

            ' Sorting is switched on after filling, so names appear in alphabetical order whatever
            ' the descriptor order.
            lsbFieldName.SortOrder = SortOrder.Ascending

            lsbFieldName.Sorted = True

        Catch ex As Exception
            LogError.Write(ex, "wzCompHidName:New")
        End Try
    End Sub


End Class
