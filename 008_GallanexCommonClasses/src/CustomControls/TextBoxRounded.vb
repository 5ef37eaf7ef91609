Namespace CustomControls
    ''' <summary>
    ''' The rounded text box of the designer wizards and of the BaseControlUI* fields: a BaseControl
    ''' whose value is typed by DataType instead of coming from an ACT! field. The text lives in the
    ''' inner TextBox1; ValueChanged follows its changes.
    ''' </summary>
    Public Class TextBoxRounded
        Inherits BaseControl

        Private _dataType As DataTypes = DataTypes.Character
        Private _labelText As String = String.Empty

        Public Event ValueChanged As EventHandler

        Public Sub New()
            MyBase.New()
            Me.TextBox1.Visible = True
            AddHandler Me.TextBox1.TextChanged, Sub(s, e) RaiseEvent ValueChanged(Me, e)
        End Sub

        Public Property DataType As DataTypes
            Get
                Return _dataType
            End Get
            Set(value As DataTypes)
                _dataType = value
                Me.TextBox1.Multiline = (value = DataTypes.Memo)
                Select Case value
                    Case DataTypes.Number, DataTypes.DecimalType, DataTypes.Currency
                        Me.TextBox1.TextAlign = HorizontalAlignment.Right
                    Case Else
                        Me.TextBox1.TextAlign = HorizontalAlignment.Left
                End Select
            End Set
        End Property

        ''' <summary>The text, or for the number types the number it reads as (0 when it reads as none).</summary>
        Public Property Value As Object
            Get
                Select Case _dataType
                    Case DataTypes.Number, DataTypes.DecimalType, DataTypes.Currency
                        Dim d As Decimal
                        If Decimal.TryParse(Me.TextBox1.Text, d) Then Return d
                        Return 0D
                    Case DataTypes.DateType
                        Return DateValue
                    Case Else
                        Return Me.TextBox1.Text
                End Select
            End Get
            Set(value As Object)
                Me.TextBox1.Text = If(value Is Nothing, String.Empty, value.ToString())
            End Set
        End Property

        Public Property DateValue As Date
            Get
                Dim d As Date
                If Date.TryParse(Me.TextBox1.Text, d) Then Return d
                Return Nothing
            End Get
            Set(value As Date)
                If _dataType = DataTypes.DateType Then Me.TextBox1.Text = If(value = Nothing, String.Empty, value.ToShortDateString())
            End Set
        End Property

        Public Property LabelText As String
            Get
                Return _labelText
            End Get
            Set(value As String)
                _labelText = value
                Me.LabelFieldName.Text = value
            End Set
        End Property

        Public Property TextAlign As HorizontalAlignment
            Get
                Return Me.TextBox1.TextAlign
            End Get
            Set(value As HorizontalAlignment)
                Me.TextBox1.TextAlign = value
            End Set
        End Property

        Public Property CharacterCasing As CharacterCasing
            Get
                Return Me.TextBox1.CharacterCasing
            End Get
            Set(value As CharacterCasing)
                Me.TextBox1.CharacterCasing = value
            End Set
        End Property

        Public Property UseSystemPasswordChar As Boolean
            Get
                Return Me.TextBox1.UseSystemPasswordChar
            End Get
            Set(value As Boolean)
                Me.TextBox1.UseSystemPasswordChar = value
            End Set
        End Property

        Public ReadOnly Property TextLength As Integer
            Get
                Return Me.TextBox1.TextLength
            End Get
        End Property

        ''' <summary>The box's text: that of the inner TextBox1 (no ACT! field behind it).</summary>
        Public Overrides Property Text As String
            Get
                If Me.TextBox1 Is Nothing Then Return MyBase.Text
                Return Me.TextBox1.Text
            End Get
            Set(value As String)
                If Me.TextBox1 Is Nothing Then MyBase.Text = value Else Me.TextBox1.Text = value
            End Set
        End Property
    End Class
End Namespace
