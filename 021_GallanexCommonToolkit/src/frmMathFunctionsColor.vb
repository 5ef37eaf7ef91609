''' <summary>
''' Lets the user pick two colors, one for results and one for formulas, with a picker control for
''' each; the constructor seeds both pickers, and each property reads or writes its picker's
''' selected color directly.
''' </summary>
Public Class frmMathFunctionsColor
    Public Property resultColor() As Color
        Get
            Return uiColorResultColor.SelectedColor
        End Get
        Set(ByVal value As Color)
            uiColorResultColor.SelectedColor = value
        End Set
    End Property
    Public Property FormulaColor() As Color
        Get
            Return UiColorFormulaColor.SelectedColor
        End Get
        Set(ByVal value As Color)
            UiColorFormulaColor.SelectedColor = value
        End Set
    End Property

    Sub New(resultColor As Color, formulacolor As Color)
        ' This call is required by the designer.
        InitializeComponent()
        ' An exception from either assignment is swallowed, so the dialog still opens, showing
        ' whatever color the picker held.
        Try
            uiColorResultColor.SelectedColor = resultColor
            UiColorFormulaColor.SelectedColor = formulacolor
        Catch ex As Exception

        End Try

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
