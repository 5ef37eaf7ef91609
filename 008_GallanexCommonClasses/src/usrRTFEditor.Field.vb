''' <summary>
''' The field part of usrRTFEditor that no folder holds, written from its callers (the activity
''' Details control in ActivityControls, the memo-field wizard wzdMemoField): the field and table it
''' stands for, its border, its default font and its value as RTF and as plain text, over
''' RichTextBox1.
''' </summary>
Partial Public Class usrRTFEditor

    <System.ComponentModel.Category("ACT!")>
    Public Property ACTField As String

    <System.ComponentModel.Category("ACT!")>
    Public Property ColumnName As String

    <System.ComponentModel.Category("ACT!")>
    Public Property FieldName As String

    <System.ComponentModel.Category("ACT!")>
    Public Property TableType As ACTData.ACTTableName

    <System.ComponentModel.Category("ACT!")>
    Public Property TableTypeParent As ACTData.ACTTableName

    <System.ComponentModel.Category("ACT!")>
    Public Property Tablename As ACTData.ACTTableName

    <System.ComponentModel.Browsable(False)>
    Public Property RunDesignerWizard As Boolean

    Public Property ImpactBorderStyle As CustomControls.ImpactBorderStyle

    Public Property BorderColor As System.Drawing.Color

    ''' <summary>The border of the text area.</summary>
    Public Property Border As BorderStyle
        Get
            Return RichTextBox1.BorderStyle
        End Get
        Set(value As BorderStyle)
            RichTextBox1.BorderStyle = value
        End Set
    End Property

    ''' <summary>The font of the text area, used for new text.</summary>
    Public Property FontDefault As System.Drawing.Font
        Get
            Return RichTextBox1.Font
        End Get
        Set(value As System.Drawing.Font)
            If value IsNot Nothing Then RichTextBox1.Font = value
        End Set
    End Property

    ''' <summary>The text as RTF; an empty value clears the text.</summary>
    Public Property ValueRTF As String
        Get
            Return RichTextBox1.Rtf
        End Get
        Set(value As String)
            If String.IsNullOrEmpty(value) Then
                RichTextBox1.Clear()
            Else
                RichTextBox1.Rtf = value
            End If
        End Set
    End Property

    ''' <summary>Raised with the text as RTF when the editor's text changes (not in the designer); the
    ''' rich-edit component (Components' RichEditControlBaseGallanex) writes it to its field.</summary>
    Public Event RTFTextChanged(ByVal RtfText As String)

    Private Sub RichTextBox1_RTFTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged
        If Not Me.DesignMode Then RaiseEvent RTFTextChanged(RichTextBox1.Rtf)
    End Sub

    ''' <summary>The text without formatting.</summary>
    Public Property ValueTXT As String
        Get
            Return RichTextBox1.Text
        End Get
        Set(value As String)
            RichTextBox1.Text = If(value, String.Empty)
        End Set
    End Property

End Class
