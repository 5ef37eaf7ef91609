' Extends a Janus GridEX format condition so that one object carries both a note's display style
' and its own settings: filter criteria, a sort order, an identifier, a category, two colors, an
' expiry date, a position and size, and a fade delay. The constructor fixes the match rule and an
' 8-point regular Arial look with a text color chosen by the caller. Every other value is a plain
' field, read and written through its property with no checks.
Imports Janus.Windows.GridEX

Class NoteGridEXFormatCondition
    Inherits GridEXFormatCondition

    ''' <summary>
    ''' Each field starts at a fixed default (an empty string, zero, or the colors shown), so an
    ''' object that is never filled in still returns usable values.
    ''' </summary>
    Private m_FilterType As String = ""
    Private m_FilterDateFrom As Integer = 0
    Private m_FilterDateTo As Integer = 0
    Private m_FilterNumeric As Integer = 0
    Private m_FilterString As String = ""
    Private m_FilterCount As String = ""
    Private m_SortID As Integer = 0
    ''' <summary>
    ''' m_GUID and m_Expires have no initializer, so they begin as Guid.Empty and the zero Date.
    ''' </summary>
    Private m_GUID As System.Guid
    Private m_Category As String = ""
    Private m_Color1 As Color = Color.AliceBlue
    Private m_Color2 As Color = Color.LightBlue
    Private m_Expires As Date
    Private m_Top As Integer = 0
    Private m_Left As Integer = 0
    Private m_Width As Integer = 0
    Private m_Height As Integer = 0
    Private m_SecondsTillFade As Integer = 0

    ''' <summary>
    ''' Contains makes the condition match any cell whose value includes the condition's value as a
    ''' substring, not only exact matches.
    ''' </summary>
    Public Sub New(ByVal ForeColor As Color)
        ConditionOperator = ConditionOperator.Contains
        ' The Font object is set here, and FontName and FontSize are set below, all to the same
        ' Arial 8 regular values so they agree whichever one the grid reads. Changing one without
        ' the others would leave them out of step.
        FormatStyle.Font = New Font("Arial", 8, FontStyle.Regular)
        FormatStyle.ForeColor = ForeColor
        ' The bold, italic, strikeout and underline flags are set to False explicitly rather than
        ' left unset.
        FormatStyle.FontBold = TriState.False
        FormatStyle.FontItalic = TriState.False
        FormatStyle.FontStrikeout = TriState.False
        FormatStyle.FontUnderline = TriState.False
        FormatStyle.FontName = "Arial"
        FormatStyle.FontSize = 8
    End Sub

    Public Property FilterType() As String
        Get
            Return m_FilterType
        End Get
        Set(ByVal value As String)
            m_FilterType = value
        End Set
    End Property

    ''' <summary>
    ''' This property only stores the number. Nothing in this class counts it down, and 0 is its
    ''' default.
    ''' </summary>
    Public Property SecondsTillFade() As Integer
        Get
            Return m_SecondsTillFade
        End Get
        Set(ByVal value As Integer)
            m_SecondsTillFade = value
        End Set
    End Property

    ''' <summary>
    ''' FilterDateFrom and FilterDateTo hold their bounds as Integers, not Dates, and nothing here
    ''' checks that From is not after To.
    ''' </summary>
    Public Property FilterDateFrom() As Integer
        Get
            Return m_FilterDateFrom
        End Get
        Set(ByVal value As Integer)
            m_FilterDateFrom = value
        End Set
    End Property

    Public Property SortID() As Integer
        Get
            Return m_SortID
        End Get
        Set(ByVal value As Integer)
            m_SortID = value
        End Set
    End Property

    Public Property GUID() As System.Guid
        Get
            Return m_GUID
        End Get
        Set(ByVal value As System.Guid)
            m_GUID = value
        End Set
    End Property

    Public Property FilterCount() As String
        Get
            Return m_FilterCount
        End Get
        Set(ByVal value As String)
            m_FilterCount = value
        End Set
    End Property

    Public Property FilterNumeric() As Integer
        Get
            Return m_FilterNumeric
        End Get
        Set(ByVal value As Integer)
            m_FilterNumeric = value
        End Set
    End Property

    Public Property FilterDateTo() As Integer
        Get
            Return m_FilterDateTo
        End Get
        Set(ByVal value As Integer)
            m_FilterDateTo = value
        End Set
    End Property

    Public Property Color1() As Color
        Get
            Return m_Color1
        End Get
        Set(ByVal value As Color)
            m_Color1 = value
        End Set
    End Property

    Public Property Color2() As Color
        Get
            Return m_Color2
        End Get
        Set(ByVal value As Color)
            m_Color2 = value
        End Set
    End Property

    Public Property Category() As String
        Get
            Return m_Category
        End Get
        Set(ByVal value As String)
            m_Category = value
        End Set
    End Property

    Public Property FilterString() As String
        Get
            Return m_FilterString
        End Get
        Set(ByVal value As String)
            m_FilterString = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing here compares this value with the current time. An unset value is the zero Date,
    ''' which is earlier than any real date.
    ''' </summary>
    Public Property Expires() As Date
        Get
            Return m_Expires
        End Get
        Set(ByVal value As Date)
            m_Expires = value
        End Set
    End Property

    ''' <summary>
    ''' Top, Left, Width and Height are independent integers with no validation, so zero or negative
    ''' values are stored as given.
    ''' </summary>
    Public Property Top() As Integer
        Get
            Return m_Top
        End Get
        Set(ByVal value As Integer)
            m_Top = value
        End Set
    End Property

    Public Property Left() As Integer
        Get
            Return m_Left
        End Get
        Set(ByVal value As Integer)
            m_Left = value
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return m_Width
        End Get
        Set(ByVal value As Integer)
            m_Width = value
        End Set
    End Property

    Public Property Height() As Integer
        Get
            Return m_Height
        End Get
        Set(ByVal value As Integer)
            m_Height = value
        End Set
    End Property

End Class
