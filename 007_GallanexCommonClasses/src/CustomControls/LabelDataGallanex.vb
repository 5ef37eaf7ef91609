' A label that shows one field of the current record of an ACT! custom sub-entity, with numbers
' and dates reformatted through a short format name. Callers set ACTField, EntityBindingSource and
' FormatString first and then assign EntityManager. A non-null manager runs RefreshUI, which finds
' the field descriptor from the field name, writes the value into Text and, at run time,
' subscribes to CurrentItemChanged so that each move to another record runs RefreshUI again. Once
' the descriptor is cached, later refreshes only read and format the value again. Option Strict
' Off allows the implicit Object-to-String and String-to-Boolean conversions used below.
Option Strict Off
Imports System.Windows.Forms
Imports System.ComponentModel

Imports Act.Framework
Imports Act.Framework.Database
Imports Gallanex.Common.Classes.CustomControls._ComponentEditors
Imports System.Drawing.Design

Namespace CustomControls

    <ToolboxBitmap(GetType(Label))> _
    Public Class LabelDataGallanex : Inherits Label


        ''' <summary>
        ''' Stored only; RefreshUI never reads it.
        ''' </summary>
        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        ''' <summary>
        ''' Assigning a non-null manager through EntityManager starts the first RefreshUI, which
        ''' uses this manager to find the field descriptor.
        ''' </summary>
        Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap
        ''' <summary>
        ''' Stored only; no code in this class reads it.
        ''' </summary>
        Private _HostFramework As ActFramework

        Private _tooltip As String = String.Empty
        Private _ACTField As String = String.Empty
        Private _FormatString As String = String.Empty
        ''' <summary>
        ''' Descriptor cache shared by ACTFieldDescriptor and FieldDescriptor. Once it is non-null,
        ''' RefreshUI takes its short path and does not look up the field again.
        ''' </summary>
        Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        ''' <summary>
        ''' Defaults to String and is independent of the descriptor's own ACTFieldType, which is the
        ''' value RefreshUI uses to choose a format.
        ''' </summary>
        Private _ACTFieldType As Act.Framework.Database.FieldDataType = FieldDataType.String
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty


        <BrowsableAttribute(True), CategoryAttribute("Custom")> _
       Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

        <BrowsableAttribute(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
            End Set
        End Property

        <BrowsableAttribute(True), CategoryAttribute("ACT!"), TypeConverterAttribute(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property

        <BrowsableAttribute(True)> _
        Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        <BrowsableAttribute(False)> _
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                _EntityBindingSource = value
            End Set
        End Property

        ''' <summary>
        ''' This is the point where the label becomes live. ACTField and EntityBindingSource must
        ''' already be set, because the refresh reads both straight away.
        ''' </summary>
        <BrowsableAttribute(False)> _
       Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                ' Clearing the manager to Nothing stores it without a refresh, so the label keeps
                ' its last text.
                If value IsNot Nothing Then
                    RefreshUI(Nothing)
                End If
            End Set
        End Property

        <BrowsableAttribute(False)> _
      Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        ''' <summary>
        ''' Reads straight from EntityDescriptor, so it throws when no descriptor has been assigned.
        ''' </summary>
        <BrowsableAttribute(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                Return EntityDescriptor.DisplayName
            End Get
        End Property


        <BrowsableAttribute(False)> _
        Public Property EntityIcon() As Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As Icon)
                _EntityIcon = value
            End Set
        End Property

        <BrowsableAttribute(False)> _
        Public Property EntityBitMap() As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property


        <BrowsableAttribute(True), CategoryAttribute("ACT!"), TypeConverterAttribute(GetType(ACTCustomTableFieldList)), DescriptionAttribute("Set the ACT! field to bind to")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        ''' <summary>
        ''' The getter turns the short names offered in the designer into .NET format specifiers.
        ''' For example, "Decimal" becomes "N2", so a Decimal field holding 1234.5 is shown as
        ''' "1,234.50" under an en-US culture.
        ''' </summary>
        <BrowsableAttribute(True), CategoryAttribute("Custom"), TypeConverterAttribute(GetType(ACTDataLabelFormatStringsConverter)), DescriptionAttribute("Format string of the label")> _
        Public Property FormatString() As String
            Get
                Dim lblFormat As String = _FormatString
                ' Any other string passes through unchanged and acts as a custom format, for
                ' example "yyyy-MM-dd" for a date field. An empty string stays empty, and
                ' RefreshUI then skips formatting.
                Select Case lblFormat
                    Case "Currency"
                        lblFormat = "C"
                    Case "Decimal"
                        lblFormat = "N2"
                    Case "General"
                        lblFormat = "G"
                    Case "Number"
                        lblFormat = "N"
                    Case "Percent"
                        lblFormat = "P"
                End Select
                Return lblFormat
            End Get
            Set(ByVal value As String)
                _FormatString = value
            End Set
        End Property


        <BrowsableAttribute(True), CategoryAttribute("ACT!"), EditorAttribute(GetType(myFormPropertyEditor), GetType(UITypeEditor)), DescriptionAttribute("The users and/or teams which have privileges to this feild")> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As Act.Framework.Database.FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the same cached descriptor as ACTFieldDescriptor. The setter stores nothing, so
        ''' assigning through this property has no effect.
        ''' </summary>
        <Browsable(False)> _
        Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            End Set
        End Property

        <Browsable(False), DescriptionAttribute("Is this control bindable to an ACT! field ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        ''' <summary>
        ''' The backing field is Boolean, so the String value is converted on set and returned as
        ''' "True" or "False". Text that is not a Boolean makes the conversion throw.
        ''' </summary>
        <Browsable(False), CategoryAttribute("ACT!"), DefaultValueAttribute(True), TypeConverterAttribute(GetType(DesignerTypeConverter)), DescriptionAttribute("Can the end-user remove this control from the form.")> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property

        ''' <summary>
        ''' Starts with a transparent background so the label takes on the colour of the form behind
        ''' it.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.BackColor = Color.Transparent
        End Sub

        ''' <summary>
        ''' Runs on every CurrentItemChanged of the binding source after RefreshUI has subscribed
        ''' it.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)

            RefreshUI(sender)

        End Sub

        ''' <summary>
        ''' Has two paths. With no cached descriptor, it subscribes to the binding source, looks up
        ''' the descriptor and shows the value, or hides the label if the field cannot be found.
        ''' With a cached descriptor, it only reads and formats the current value. Every exception
        ''' is caught and logged, so callers never see a failure.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)

            Try
                ' Short path, taken on every refresh after the first successful lookup.
                If ACTFieldDescriptor IsNot Nothing Then
                    ' With no current record, Text and Enabled keep their previous values.
                    If EntityBindingSource.Current IsNot Nothing Then

                        ' GetValue returns an Object, which is converted to String implicitly. The
                        ' formatting step below parses that string back into a number or date.
                        Text = ACTFieldDescriptor.GetValue(EntityBindingSource.Current)

                        'Set format- added on careers page
                        If FormatString <> String.Empty Then
                            ' A parse or format failure falls to the empty Catch, so the label
                            ' keeps showing the raw value read above.
                            Try

                                'This does not throw an error when passing dates as number - not sure why 
                                'numbers need to be cast as decimals to avoid rounding! converting to decimal forces 2 decimals - reason for conditions below!
                                Select Case ACTFieldDescriptor.ACTFieldType
                                    ' Only the date and numeric field types are reformatted; every
                                    ' other type, such as String, keeps its raw text.
                                    Case Database.FieldDataType.Date, Database.FieldDataType.DateTime, Database.FieldDataType.IntervalDate, Database.FieldDataType.IntervalDateTime
                                        Text = Convert.ToDateTime(Text).ToString(FormatString)

                                    Case Database.FieldDataType.Number
                                        ' For example, with FormatString "Percent", a Number value
                                        ' of 0.25 is converted to the Double 0.25 and formatted
                                        ' with "P".
                                        Text = Convert.ToDouble(Text).ToString(FormatString)

                                    Case Database.FieldDataType.Decimal
                                        Text = Convert.ToDecimal(Text).ToString(FormatString)

                                    Case Database.FieldDataType.Integer
                                        Text = Convert.ToInt32(Text).ToString(FormatString)

                                End Select

                            Catch ex As Exception
                            End Try
                        End If

                        ' Turns the label back on after each successful read on this path.
                        Me.Enabled = True
                    End If

                ElseIf EntityManager Is Nothing Then

                    ' Reached when a refresh finds neither a cached descriptor nor a manager. The
                    ' outer Catch logs this exception, so it does not reach the caller.
                    Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")

                ElseIf ACTField <> String.Empty Then

                    ' In the designer no event is wired, so the label does not follow record
                    ' changes while a form is being edited.
                    If Not Me.DesignMode Then

                        If EntityBindingSource IsNot Nothing Then

                            ' Removing before adding leaves exactly one subscription, however many
                            ' times this branch runs.
                            RemoveHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                            AddHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged

                        End If

                    End If

                    ' Finds the descriptor from the field name through the manager. A result that
                    ' is not Nothing is cached, so the next refresh uses the short path.
                    ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(ACTField, EntityManager)

                    If Not ACTFieldDescriptor Is Nothing Then
                        ' Current is not checked for Nothing here, and the binding source must
                        ' already be set; otherwise the read throws and is logged by the outer
                        ' Catch.
                        Text = ACTFieldDescriptor.GetValue(EntityBindingSource.Current)

                        'Set format- added on careers page
                        If FormatString <> String.Empty Then
                            ' As on the short path, a failed conversion leaves the unformatted
                            ' value in Text.
                            Try

                                'This does not throw an error when passing dates as number - not sure why 
                                'numbers need to be cast as decimals to avoid rounding! converting to decimal forces 2 decimals - reason for conditions below!
                                Select Case ACTFieldDescriptor.ACTFieldType
                                    Case Database.FieldDataType.Date, Database.FieldDataType.DateTime, Database.FieldDataType.IntervalDate, Database.FieldDataType.IntervalDateTime
                                        Text = Convert.ToDateTime(Text).ToString(FormatString)

                                    Case Database.FieldDataType.Number
                                        Text = Convert.ToDouble(Text).ToString(FormatString)

                                    Case Database.FieldDataType.Decimal
                                        Text = Convert.ToDecimal(Text).ToString(FormatString)

                                    Case Database.FieldDataType.Integer
                                        Text = Convert.ToInt32(Text).ToString(FormatString)

                                End Select
                            Catch ex As Exception
                            End Try
                        End If
                    Else


                        ' If the field cannot be found, the label is disabled and hidden, except
                        ' when the field name starts with "ACTIVITY " or "TBL_ACTIVITY "; those
                        ' labels stay as they are.
                        If ACTField.StartsWith("ACTIVITY ") = False And ACTField.StartsWith("TBL_ACTIVITY ") = False Then
                            Me.Enabled = False
                            Me.Visible = False
                        End If


                    End If

                End If

            Catch ex As Exception
                ' Logged under the tag "LabelGallanex:RefreshUI".
                Gallanex.Common.Utilities.LogError.Write(ex, "LabelGallanex:RefreshUI")
            End Try

        End Sub

    End Class

End Namespace
